/*
 * Lists the text encodings a file can use, with UTF8 as 0.
 */
namespace SolraDex.AlyCE.Shared.IO
{
    public enum EncodingType
    {
        UTF8 = 0,
        ANSI,
        DefaultEncoding,
        UTF16
    }
}
