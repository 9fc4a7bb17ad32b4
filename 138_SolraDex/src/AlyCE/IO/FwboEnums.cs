using System;
using SolraDex.AlyCE.Shared.IO;
using Fw = FWBO_RESOURCE.CLSFW_PUBLICENUM;

namespace SolraDex.AlyCE.IO
{
    /// <summary>
    /// The framework's IO enumerations and those of FWBO_RESOURCE, which number some values
    /// differently: converted member by member.
    /// </summary>
    internal static class FwboEnums
    {
        public static Fw.EnumFileType ToFw(this FileType value)
        {
            switch (value)
            {
                case FileType.Text: return Fw.EnumFileType.TEXT;
                case FileType.Zip: return Fw.EnumFileType.ZIP;
                case FileType.Xml: return Fw.EnumFileType.XML;
                default: return Fw.EnumFileType.FILE;
            }
        }

        public static FileType ToShared(this Fw.EnumFileType value)
        {
            switch (value)
            {
                case Fw.EnumFileType.TEXT: return FileType.Text;
                case Fw.EnumFileType.ZIP: return FileType.Zip;
                case Fw.EnumFileType.XML: return FileType.Xml;
                default: return FileType.File;
            }
        }

        public static Fw.EnumFixedPath ToFw(this FixedPath value)
        {
            switch (value)
            {
                case FixedPath.Risorse: return Fw.EnumFixedPath.RISORSE;
                case FixedPath.XmlTables: return Fw.EnumFixedPath.XMLTABLES;
                case FixedPath.WorkApp: return Fw.EnumFixedPath.WORDAPP;
                case FixedPath.Runtime: return Fw.EnumFixedPath.RUNTIME;
                case FixedPath.Immagini: return Fw.EnumFixedPath.IMMAGINI;
                case FixedPath.Temp: return Fw.EnumFixedPath.TEMP;
                case FixedPath.Root: return Fw.EnumFixedPath.ROOT;
                case FixedPath.DEVICE: return Fw.EnumFixedPath.DEVICE;
                case FixedPath.UserFileTemp: return Fw.EnumFixedPath.USERFILETEMP;
                case FixedPath.UserFileRpt: return Fw.EnumFixedPath.USERFILERPT;
                default: throw new ArgumentOutOfRangeException("value", value, null);
            }
        }

        public static Fw.EnumSystemPath ToFw(this SystemPath value)
        {
            switch (value)
            {
                case SystemPath.UserTemp: return Fw.EnumSystemPath.USERTEMP;
                case SystemPath.UserDocuments: return Fw.EnumSystemPath.USERDOCUMENTS;
                case SystemPath.UserDesktop: return Fw.EnumSystemPath.USERDESKTOP;
                default: throw new ArgumentOutOfRangeException("value", value, null);
            }
        }

        /// <summary>
        /// IFileSystem types the system folder of FileExistsFromSystemFolder and
        /// FolderExistsFromSystemFolder as a FixedPath: its number is the SystemPath's.
        /// </summary>
        public static Fw.EnumSystemPath AsSystemPath(this FixedPath value)
        {
            return ((SystemPath)(int)value).ToFw();
        }

        public static Fw.EnumOpenFileMode ToFw(this OpenFileMode value)
        {
            switch (value)
            {
                case OpenFileMode.Write: return Fw.EnumOpenFileMode.WRITE;
                case OpenFileMode.CloseFile: return Fw.EnumOpenFileMode.CLOSEFILE;
                default: return Fw.EnumOpenFileMode.READ;
            }
        }

        public static OpenFileMode ToShared(this Fw.EnumOpenFileMode value)
        {
            switch (value)
            {
                case Fw.EnumOpenFileMode.WRITE: return OpenFileMode.Write;
                case Fw.EnumOpenFileMode.CLOSEFILE: return OpenFileMode.CloseFile;
                default: return OpenFileMode.Read;
            }
        }

        public static Fw.EncodingType ToFw(this EncodingType value)
        {
            switch (value)
            {
                case EncodingType.ANSI: return Fw.EncodingType.ANSI;
                case EncodingType.UTF16: return Fw.EncodingType.UTF16;
                case EncodingType.DefaultEncoding: return Fw.EncodingType.DefaultEncoding;
                default: return Fw.EncodingType.UTF8;
            }
        }

        public static EncodingType ToShared(this Fw.EncodingType value)
        {
            switch (value)
            {
                case Fw.EncodingType.ANSI: return EncodingType.ANSI;
                case Fw.EncodingType.UTF16: return EncodingType.UTF16;
                case Fw.EncodingType.DefaultEncoding: return EncodingType.DefaultEncoding;
                default: return EncodingType.UTF8;
            }
        }
    }
}
