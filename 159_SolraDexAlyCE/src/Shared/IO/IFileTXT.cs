/*
 * A text file contract that adds a read-write encoding and a server encoding check.
 */
namespace SolraDex.AlyCE.Shared.IO
{
    public interface IFileTXT : IFile
    {
        EncodingType CheckServerEncodingType();
        EncodingType EncodingCharset { set; get; }
    }
}
