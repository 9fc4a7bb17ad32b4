using System;

namespace SOLLEFEN.Impl
{
    /// <summary>
    /// The kind of an entry of a server directory listing.
    /// </summary>
    internal enum FtpEntryType
    {
        File,
        Directory,
        Link
    }

    /// <summary>
    /// A file (or link) found in a server directory.
    /// </summary>
    internal sealed class FtpFileInfo
    {
        public FtpFileInfo(Uri uri, String name, FtpEntryType type)
        {
            Uri = uri;
            Name = name;
            Type = type;
        }

        public Uri Uri { get; private set; }
        public String Name { get; private set; }
        public FtpEntryType Type { get; private set; }
    }

    /// <summary>
    /// A directory on the server; its Uri ends with "/".
    /// </summary>
    internal sealed class FtpDirectoryInfo
    {
        public FtpDirectoryInfo(Uri uri)
        {
            Uri = InternalFtpClient.AsDirectory(uri);
        }

        public Uri Uri { get; private set; }
    }
}
