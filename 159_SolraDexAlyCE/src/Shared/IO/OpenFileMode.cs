/*
 * Access modes for files: read, write or close, with values 0 to 2.
 */
namespace SolraDex.AlyCE.Shared.IO
{
    public enum OpenFileMode
    {
        Read = 0,
        Write = 1,
        CloseFile = 2
    }
}
