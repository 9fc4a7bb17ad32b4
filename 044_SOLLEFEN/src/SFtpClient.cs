using System;
using Renci.SshNet;
using System.IO;
using Renci.SshNet.Sftp;
using NLog;
using System.Collections.Generic;
using System.Runtime.InteropServices;

namespace SOLLEFEN
{
    [ComVisible(true)]
    [Guid("3B6FBCB7-54BA-4C46-9573-D5535B21127A")]
    [ClassInterface(ClassInterfaceType.None)]    
    [ProgId("SOLLEFEN.SFtpClient")]
    public class SFtpClient : SFtpClientInterface
    {
        private static readonly Logger Log = LogManager.GetLogger("SOLLEFEN.SFtpClient");

        public String Host { get; set; }

        public Int32 Port { get; set; }

        public String Username { get; set; }

        public String Password { get; set; }

        public int RequestTimeout { get; set; }

        public void VerifyConnection(out string result)
        {            
            result = string.Empty;
            ConnectionInfo connectionInfo = new ConnectionInfo(Host, Port, Username, new AuthenticationMethod[] { new PasswordAuthenticationMethod(Username, Password) });
            using (var sshClient = new Renci.SshNet.SftpClient(connectionInfo))
            {
                try {
                    sshClient.Connect();              
                    sshClient.Disconnect();                
                    result = string.Empty;                    
                }
                catch (Exception ex) {
                    result = ex.Message;                    
                }
            }
        }

        public void PutDirectory(string localPath, string remotePath)
        {
            ConnectionInfo connectionInfo = new ConnectionInfo(Host, Port, Username, new AuthenticationMethod[] { new PasswordAuthenticationMethod(Username, Password) });
            try
            {
#if DEBUG || DEBUGDLL
                if (Log.IsDebugEnabled)
                    Log.Debug("PutFile: '{0}','{1}'", localPath, remotePath);
#endif

                if (String.IsNullOrEmpty(localPath))
                    throw new ArgumentNullException("localPath");

                if (String.IsNullOrEmpty(remotePath))
                    throw new ArgumentNullException("remotePath");

                using (var sshClient = new Renci.SshNet.SftpClient(connectionInfo))
                {
                    sshClient.Connect();
                    sshClient.ChangeDirectory(remotePath);

                    var files = Directory.GetFiles(localPath);

                    foreach (var file in files)
                    {
                        using (var fileStream = File.OpenRead(file))
                        {
                            sshClient.UploadFile(fileStream, Path.GetFileName(file), true);
                        }
                    }

                    sshClient.Disconnect();
                }

                if (Log.IsInfoEnabled)
                    Log.Info(String.Format("LocalPath '{0}' copied to RemotePath '{1}'", localPath, remotePath));
            }
            catch (Exception ex)
            {
                if (Log.IsFatalEnabled)
                    Log.FatalException("PutFiles", ex);

                throw;
            }
        }

        public void GetDirectory(string remotePath, string localPath)
        {
            ConnectionInfo connectionInfo = new ConnectionInfo(Host, Port, Username, new AuthenticationMethod[] { new PasswordAuthenticationMethod(Username, Password) });
            try
            {

#if DEBUG || DEBUGDLL
                if (Log.IsDebugEnabled)
                    Log.Debug("GetDirectory: '{0}','{1}'", remotePath, localPath);
#endif

                if (String.IsNullOrEmpty(localPath))
                    throw new ArgumentNullException("localPath");

                if (String.IsNullOrEmpty(remotePath))
                    throw new ArgumentNullException("remotePath");

                using (var sshClient = new Renci.SshNet.SftpClient(connectionInfo))
                {
                    sshClient.Connect();
                    sshClient.ChangeDirectory(remotePath);

                    var files = sshClient.ListDirectory(remotePath);

                    foreach (var file in files)
                    {
                        if (file.IsDirectory || file.IsSymbolicLink)
                            continue;

                        var localFileName = GetLocalFileName(localPath, file.Name);

                        using (Stream fileStream = File.Create(localFileName))
                        {
                            sshClient.DownloadFile(file.FullName, fileStream);
                        }
                    }

                    sshClient.Disconnect();
                }

                if (Log.IsInfoEnabled)
                    Log.Info(String.Format("RemotePath copied {0} to LocalPath '{1}'", remotePath, localPath));
            }
            catch (Exception ex)
            {
                if (Log.IsFatalEnabled)
                    Log.FatalException("GetDirectory", ex);

                throw;
            }
        }

        private static String GetLocalFileName(String localPath, String fileName)
        {
            var basePath = Path.GetFullPath(localPath);
            if (!basePath.EndsWith(Path.DirectorySeparatorChar.ToString()))
                basePath += Path.DirectorySeparatorChar;
            var fullName = Path.GetFullPath(Path.Combine(localPath, fileName));
            if (!fullName.StartsWith(basePath, StringComparison.OrdinalIgnoreCase))
                throw new InvalidOperationException(String.Format("Invalid remote file name: {0}", fileName));
            return fullName;
        }

        public void DeleteDirectory(string remotePath)
        {

            ConnectionInfo connectionInfo = new ConnectionInfo(Host, Port, Username, new AuthenticationMethod[] { new PasswordAuthenticationMethod(Username, Password) });
            try
            {

#if DEBUG || DEBUGDLL
                if (Log.IsDebugEnabled)
                    Log.Debug("DeleteDirectory: '{0}'", remotePath);
#endif

                if (String.IsNullOrEmpty(remotePath))
                    throw new ArgumentNullException("remotePath");

                using (var sshClient = new Renci.SshNet.SftpClient(connectionInfo))
                {
                    sshClient.Connect();
                    sshClient.ChangeDirectory(remotePath);

                    var files = sshClient.ListDirectory(remotePath);

                    foreach (var file in files)
                    {
                        if (file.IsDirectory || file.IsSymbolicLink)
                            continue;

                        sshClient.DeleteFile(file.FullName);                        
                    }

                    sshClient.Disconnect();
                }

                if (Log.IsInfoEnabled)
                    Log.Info(String.Format("RemotePath {0} content deleted", remotePath));
            }
            catch (Exception ex)
            {
                if (Log.IsFatalEnabled)
                    Log.FatalException("DeleteDirectory", ex);

                throw;
            }
        }

        /// <summary>
        /// Copy a file from local disk to Server.
        /// </summary>
        /// <param name="localFile">The source file name on local disk.</param>
        /// <param name="remoteFile">The target file on Server.</param>
        public void PutFile(String localFile, String remoteFile)
        {
            ConnectionInfo connectionInfo = new ConnectionInfo(Host, Port, Username, new AuthenticationMethod[] { new PasswordAuthenticationMethod(Username, Password) });
            try
            {
#if DEBUG || DEBUGDLL
                if (Log.IsDebugEnabled)
                    Log.Debug("PutFile: '{0}','{1}'", localFile, remoteFile);
#endif

                if (String.IsNullOrEmpty(localFile))
                    throw new ArgumentNullException("localFile");

                if (String.IsNullOrEmpty(remoteFile))
                    throw new ArgumentNullException("remoteFile");

                using (var sshClient = new Renci.SshNet.SftpClient(connectionInfo))
                {                    
                    sshClient.Connect();                    
                    using (var fileStream = File.OpenRead(localFile))
                    {                        
                        sshClient.UploadFile(fileStream, remoteFile, true);
                    }
                    sshClient.Disconnect();
                }

                if (Log.IsInfoEnabled)
                    Log.Info(String.Format("LocalFile '{0}' copied to RemoteFile '{1}'", localFile, remoteFile));
            }
            catch (Exception ex)
            {
                if (Log.IsFatalEnabled)
                    Log.FatalException("PutFile", ex);

                throw;
            }
        }

        /// <summary>
        /// Copy a file from Server to local disk.
        /// </summary>
        /// <param name="remoteFile">The source file on Server.</param>
        /// <param name="localFile">The target file on local disk.</param>
        public void GetFile(String remoteFile, String localFile)
        {
            ConnectionInfo connectionInfo = new ConnectionInfo(Host, Port, Username, new AuthenticationMethod[] { new PasswordAuthenticationMethod(Username, Password) });
            try
            {
#if DEBUG || DEBUGDLL
                if (Log.IsDebugEnabled)
                    Log.Debug("GetFile: '{0}','{1}'", remoteFile, localFile);
#endif

                if (String.IsNullOrEmpty(localFile))
                    throw new ArgumentNullException("localFile");

                if (String.IsNullOrEmpty(remoteFile))
                    throw new ArgumentNullException("remoteFile");

                using (var sshClient = new Renci.SshNet.SftpClient(connectionInfo))
                {
                    sshClient.Connect();

                     using (Stream fileStream = File.Create(localFile))
                    {
                        sshClient.DownloadFile(remoteFile, fileStream);
                    }

                    sshClient.Disconnect();
                }

                if (Log.IsInfoEnabled)
                    Log.Info(String.Format("RemoteFile copied {0} to LocalFile '{1}'", remoteFile, localFile));
            }
            catch (Exception ex)
            {
                if (Log.IsFatalEnabled)
                    Log.FatalException("GetFile", ex);

                throw;
            }
        }

        /// <summary>
        /// Delete a file on Server.
        /// </summary>
        /// <param name="remoteFile">The file name on Server.</param>
        public void DeleteFile(String remoteFile)
        {
            ConnectionInfo connectionInfo = new ConnectionInfo(Host, Port, Username, new AuthenticationMethod[] { new PasswordAuthenticationMethod(Username, Password) });
            try
            {
#if DEBUG || DEBUGDLL
                if (Log.IsDebugEnabled)
                    Log.Debug("DeleteFile: '{0}'", remoteFile);
#endif
                if (String.IsNullOrEmpty(remoteFile))
                    throw new ArgumentNullException("remoteFile");

                using (var sshClient = new Renci.SshNet.SftpClient(connectionInfo))
                {
                    sshClient.Connect();         
                    sshClient.DeleteFile(remoteFile);                        
                    sshClient.Disconnect();
                }

                if (Log.IsInfoEnabled)
                    Log.Info(String.Format("RemoteFile {0} content deleted", remoteFile));
            }
            catch (Exception ex)
            {
                if (Log.IsFatalEnabled)
                    Log.FatalException("DeleteFile", ex);

                throw;
            }
        }


        public string ListDirectory(string remotePath)
        {

            string result = string.Empty;
            
            ConnectionInfo connectionInfo = new ConnectionInfo(Host, Port, Username, new AuthenticationMethod[] { new PasswordAuthenticationMethod(Username, Password) });
            try
            {
#if DEBUG || DEBUGDLL
                if (Log.IsDebugEnabled)
                    Log.Debug("ListDirectory: '{0}'", remotePath);
#endif

                if (String.IsNullOrEmpty(remotePath))
                    throw new ArgumentNullException("remotePath");

                IEnumerable<SftpFile> sftpFiles;
                using (var sshClient = new Renci.SshNet.SftpClient(connectionInfo))
                {
                    sshClient.Connect();
                    sftpFiles = sshClient.ListDirectory(remotePath);
                    sshClient.Disconnect();
                }

                foreach (var file in sftpFiles)
                {
                    if ( file.Name != "." && file.Name != "..")
                        result = result + file.Name + "|";
                }

                if (Log.IsInfoEnabled)
                    Log.Info(String.Format("RemotePath '{0}'", remotePath));
            }
            catch (Exception ex)
            {
                if (Log.IsFatalEnabled)
                    Log.FatalException("ListDirectory", ex);
                result = string.Empty;
            }
            return result;
        }            
    }    
}
