/*
 * Lists file kinds; the upper-case names and Base alias existing values, and Local is 5.
 */
namespace SolraDex.AlyCE.Shared.IO
{
    public enum FileType
    {
        File,
        Text, 
        Zip,
        Xml,
        Folder,
        TXT = Text,
        XML = Xml,
        ZIP = Zip,
        Base = File,
        Local = 5     
    }
}
