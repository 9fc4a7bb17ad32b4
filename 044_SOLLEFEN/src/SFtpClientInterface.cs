using System;
using System.Runtime.InteropServices;

namespace SOLLEFEN
{
    /// <summary>
    /// The COM interface of <see cref="SFtpClient"/>.
    /// </summary>
    [ComVisible(true)]
    [Guid("1AF519DE-D61F-4EDE-AD79-8BF99EF26D5D")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface SFtpClientInterface
    {
        String Host { get; set; }
        Int32 Port { get; set; }
        String Username { get; set; }
        String Password { get; set; }
        int RequestTimeout { get; set; }

        void VerifyConnection(out string result);
        void PutDirectory(string localPath, string remotePath);
        void GetDirectory(string remotePath, string localPath);
        void DeleteDirectory(string remotePath);
        void PutFile(String localFile, String remoteFile);
        void GetFile(String remoteFile, String localFile);
        void DeleteFile(String remoteFile);
        string ListDirectory(string remotePath);
    }
}
