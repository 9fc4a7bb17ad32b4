using System;
using System.Runtime.InteropServices;

namespace SOLLEFEN
{
    /// <summary>
    /// The COM interface of <see cref="FtpClient"/>.
    /// </summary>
    [ComVisible(true)]
    [Guid("4D396684-F870-4F00-9E3C-D1EA692F61F8")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface FtpClientInterface
    {
        String Host { get; set; }
        Int32 Port { get; set; }
        String Username { get; set; }
        String Password { get; set; }
        Int32 RequestTimeout { get; set; }

        void MakeDirectory(String remotePath);
        void GetFile(String remoteFile, String localFile);
        void PutFile(String localFile, String remoteFile);
        void GetFiles(String remotePath, String localPath);
        void PutFiles(String localPath, String remotePath);
        void DeleteFile(String remoteFile);
        void DeleteDirectory(String remotePath);
        void DeleteFiles(String remotePath);
    }
}
