using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Runtime.InteropServices;
using System.Text.RegularExpressions;
using SOLLEFEN.Impl;
using NLog;

namespace SOLLEFEN
{
    /// <summary>
    /// The FtpClient.
    /// </summary>
    [ComVisible(true)]
    [Guid("449536C7-A902-422A-B97B-CFB28B76E2A7")]
    [ClassInterface(ClassInterfaceType.None)]    
    [ProgId("SOLLEFEN.FtpClient")]
    public class FtpClient : FtpClientInterface
    {
        /// <summary>
        /// The logger class.
        /// </summary>
        private static readonly Logger Log = LogManager.GetLogger("SOLLEFEN.FtpClient");
        
        /// <summary>                                         
        /// The root string.
        /// </summary>
        private const String RootString = "/";
        
        /// <summary>
        /// Gets or Sets the host.
        /// </summary>
        public String Host { get; set; }
        
        /// <summary>
        /// Gets or Sets the port.
        /// </summary>
        public Int32 Port { get; set; }

        /// <summary>
        /// Gets or Sets the Username.
        /// </summary>
        public String Username { get; set; }
        
        /// <summary>
        /// Gets or Sets the password.
        /// </summary>
        public String Password { get; set; }

        /// <summary>
        /// Gets or Sets the RequestTimeout.
        /// </summary>
        public Int32 RequestTimeout { get; set; }
        
        /// <summary>
        /// Initializes a new instance of the <see cref="FtpClient"/> class.
        /// </summary>
        public FtpClient()
        {
            Host = "localhost";
            Port = 21;
            RequestTimeout = 15;
        }
        
        /// <summary>
        /// Creation of an internal ftp client instance.
        /// </summary>
        /// <param name="rootUri">The root uri.</param>
        /// <returns>The internal ftp client instance.</returns>
        private InternalFtpClient CreateClient(out Uri rootUri)
        {
            rootUri = new Uri("ftp://" + Host + ":" + Port);
#if DEBUG || DEBUGDLL
            if (Log.IsDebugEnabled)
                Log.Debug("RootUri: '{0}'", rootUri);
#endif
            var networkCredential = new NetworkCredential((Username), Password);
            return new InternalFtpClient(networkCredential, RequestTimeout);
        }

        /// <summary>
        /// Create a new directory on Server.
        /// </summary>
        /// <param name="remotePath">The remote path.</param>
        public void MakeDirectory(String remotePath)
        {
            try
            {
#if DEBUG || DEBUGDLL
                if (Log.IsDebugEnabled)
                    Log.Debug("MakeDirectory: '{0}'", remotePath);
#endif

                if (String.IsNullOrEmpty(remotePath))
                    throw new ArgumentNullException("remotePath");
                
                Uri rootUri;
                InternalFtpClient client = CreateClient(out rootUri);
                
                var separator = RootString[0];
                remotePath = remotePath.TrimEnd(separator);
                
                String[] pathComponents = remotePath.Split(new[] { separator }, StringSplitOptions.RemoveEmptyEntries);

                String activePath = String.Empty;
                foreach (String pathComponent in pathComponents)
                {
                    activePath += "/" + pathComponent;
                    var newDir = new Uri(rootUri, activePath);
                    if (!client.DirectoryExists(newDir))
                        client.CreateDirectory(newDir);
                }

                if (Log.IsInfoEnabled)
                    Log.Info("MakeDirectory: directory '{0}' created", remotePath);
                
            }
            catch (Exception ex)
            {
                if (Log.IsFatalEnabled)
                    Log.FatalException("MakeDirectory", ex);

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

                Uri rootUri;
                InternalFtpClient client = CreateClient(out rootUri);

                var separator = RootString[0];
                remoteFile = remoteFile.TrimStart(separator);
                var uri = new Uri(rootUri, remoteFile);
                if (!client.FileExists(uri))
                {
                    var message = String.Format("RemoteFile not found: {0}", remoteFile);
                    throw new InvalidOperationException(message);
                }

                var localFileInfo = new FileInfo(localFile);
                using (Stream inputStream = localFileInfo.Create())
                using (Stream source1 = client.OpenRead(uri))
                    source1.CopyTo(inputStream);

                if (Log.IsInfoEnabled)
                    Log.Info("RemoteFile '{0}' copied to LocalFile '{1}'", remoteFile, localFile);
            }
            catch (Exception ex)
            {
                if (Log.IsFatalEnabled)
                    Log.FatalException("GetFile", ex);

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

                var localFileInfo = new FileInfo(localFile);
                if (!localFileInfo.Exists)
                    throw new InvalidOperationException("LocalFile non found");

                Uri rootUri;
                InternalFtpClient client = CreateClient(out rootUri);

                var separator = RootString[0];
                remoteFile = remoteFile.TrimStart(separator);
                var uri = new Uri(rootUri, remoteFile);
                using (Stream input = localFileInfo.OpenRead())
                using (Stream destination = client.OpenWrite(uri))
                    input.CopyTo(destination);

                if (Log.IsInfoEnabled)
                    Log.Info("LocalFile '{0}' copied to RemoteFile '{1}'", localFile, remoteFile);            
            }
            catch (Exception ex)
            {
                if (Log.IsFatalEnabled)
                    Log.FatalException("PutFile", ex);
                
                throw;
            }
        }

        /// <summary>
        /// Copy files from Server to local disk.
        /// </summary>
        /// <param name="remotePath">The source path on Server.</param>
        /// <param name="localPath">The local path on local disk.</param>
        public void GetFiles(String remotePath, String localPath)
        {
            try
            {
#if DEBUG || DEBUGDLL
                if (Log.IsDebugEnabled)
                    Log.Debug("GetFiles: '{0}','{1}'", remotePath, localPath);
#endif

                if (String.IsNullOrEmpty(remotePath))
                    throw new ArgumentNullException("remotePath");
                
                if (String.IsNullOrEmpty(localPath))
                    throw new ArgumentNullException("localPath");

                var localDirectoryInfo = new DirectoryInfo(localPath);
                if (!localDirectoryInfo.Exists)
                    throw new InvalidOperationException("LocalPath non found");

                Uri rootUri;
                InternalFtpClient client = CreateClient(out rootUri);

                var separator = RootString[0];
                remotePath = remotePath.TrimEnd(separator);
                var uri = new Uri(rootUri, remotePath);
                
                if (!client.DirectoryExists(uri))
                {
                    var message = String.Format("RemotePath not found: {0}", remotePath);
                    throw new InvalidOperationException(message);
                }

                IEnumerable<FtpFileInfo> files = client.GetFiles(uri);

                foreach (var file in files)
                {
                    if (file.Type != FtpEntryType.File)
                        continue;
                    
                    var newFileName = GetLocalFileName(localPath, file.Name);
                    var localFileInfo = new FileInfo(newFileName);
                    using (Stream inputStream = localFileInfo.Create())
                    using (Stream source1 = client.OpenRead(file))
                        source1.CopyTo(inputStream);
                    
                }

                if (Log.IsInfoEnabled)
                    Log.Info("Files in RemotePath '{0}' copied to LocalPath '{1}'", remotePath, localPath);                
            }
            catch (Exception ex)
            {
                if (Log.IsFatalEnabled)
                    Log.FatalException("GetFiles", ex);

                throw;
            }
        }

        /// <summary>
        /// Builds the local file name for a remote entry inside the local path.
        /// </summary>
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

        /// <summary>
        /// Copy files from local disk to Server.
        /// </summary>
        /// <param name="localPath">The source path on local disk.</param>
        /// <param name="remotePath">The target path on Server.</param>
        public void PutFiles(String localPath, String remotePath)
        {
            try
            {
#if DEBUG || DEBUGDLL
                if (Log.IsDebugEnabled)
                    Log.Debug("PutFiles: '{0}','{1}'", localPath, remotePath);
#endif

                if (String.IsNullOrEmpty(localPath))
                    throw new ArgumentNullException("localPath");

                if (String.IsNullOrEmpty(remotePath))
                    throw new ArgumentNullException("remotePath");

                var localDirectoryInfo = new DirectoryInfo(localPath);
                if (!localDirectoryInfo.Exists)
                    throw new InvalidOperationException("LocalPath non found");

                Uri rootUri;
                InternalFtpClient client = CreateClient(out rootUri);

                var separator = RootString[0];
                remotePath = remotePath.TrimEnd(separator);

                String[] pathComponents = remotePath.Split(new[] { separator }, StringSplitOptions.RemoveEmptyEntries);

                String activePath = String.Empty;
                foreach (String pathComponent in pathComponents)
                {
                    activePath += "/" + pathComponent;
                    var newDir = new Uri(rootUri, activePath);
                    if (!client.DirectoryExists(newDir))
                        client.CreateDirectory(newDir);
                }                

                var files = localDirectoryInfo.GetFiles();

                foreach (var file in files)
                {
                    var uri = new Uri(rootUri, remotePath + @"/" + file.Name);
                    using (Stream input = file.OpenRead())
                    using (Stream destination = client.OpenWrite(uri))
                        input.CopyTo(destination);
                }
                if (Log.IsInfoEnabled)
                    Log.Info("Files in LocalPath '{0}' copied to RemotePath '{1}'", localPath, remotePath);

            }
            catch (Exception ex)
            {
                if (Log.IsFatalEnabled)
                    Log.FatalException("PutFiles", ex);

                throw;
            }
        }

        /// <summary>
        /// Delete a file on Server.
        /// </summary>
        /// <param name="remoteFile">The file name on Server.</param>
        public void DeleteFile(String remoteFile)
        {
            try
            {
#if DEBUG || DEBUGDLL
                if (Log.IsDebugEnabled)
                    Log.Debug("DeleteFile: '{0}'", remoteFile);
#endif
                if (String.IsNullOrEmpty(remoteFile))
                    throw new ArgumentNullException("remoteFile");

                Uri rootUri;
                InternalFtpClient client = CreateClient(out rootUri);

                var separator = RootString[0];
                remoteFile = remoteFile.TrimStart(separator);
                var uri = new Uri(rootUri, remoteFile);
                if (client.FileExists(uri))
                    client.DeleteFile(uri);
                
                if (Log.IsInfoEnabled)
                    Log.Info("RemoteFile '{0}' deleted", remoteFile);
            
            }
            catch (Exception ex)
            {
                if (Log.IsFatalEnabled)
                    Log.FatalException("DeleteFile", ex);

                throw;
            }
        }

        /// <summary>
        /// Delete a directory and all sub directiories.
        /// </summary>
        /// <param name="remotePath">The direcrory on the server.</param>
        public void DeleteDirectory(String remotePath)
        {
            try
            {
#if DEBUG || DEBUGDLL
                if (Log.IsDebugEnabled)
                    Log.Debug("DeleteDirectory: '{0}'", remotePath);
#endif

                if (String.IsNullOrEmpty(remotePath))
                    throw new ArgumentNullException("remotePath");

                Uri rootUri;
                InternalFtpClient client = CreateClient(out rootUri);

                var separator = RootString[0];
                remotePath = remotePath.Trim(separator);
                
                var uri = new Uri(rootUri, remotePath);
                FtpDirectoryInfo di = client.GetDirectoryInfo(uri);
                
                InternalDeleteDirectory(client, di);

                if (Log.IsInfoEnabled)
                    Log.Info("RemoteDirectory '{0}' deleted", remotePath);

            }
            catch (Exception ex)
            {
                if (Log.IsFatalEnabled)
                    Log.FatalException("DeleteDirectory", ex);

                throw;
            }
        }

        /// <summary>
        /// Delete files recursively.
        /// </summary>
        private static void InternalDeleteDirectory(InternalFtpClient client,FtpDirectoryInfo directoryInfo)
        {
            if (client == null)
                throw new ArgumentNullException("client");

            if (directoryInfo == null)
                throw new ArgumentNullException("directoryInfo");

            var uri = directoryInfo.Uri;

            if (!client.DirectoryExists(uri))
                return;

            IEnumerable<FtpFileInfo> files = client.GetFiles(uri);
            foreach (FtpFileInfo file in files)
                client.DeleteFile(file);

            IEnumerable<FtpDirectoryInfo> directories = client.GetDirectories(uri);
            foreach (FtpDirectoryInfo dir in directories)
                InternalDeleteDirectory(client, dir);

            client.DeleteDirectory(directoryInfo);
        }

        /// <summary>
        /// Delete files on Server.
        /// </summary>
        /// <param name="remotePath">The file name (can contain wildcards) on Server.</param>
        public void DeleteFiles(String remotePath)
        {
            try
            {
#if DEBUG || DEBUGDLL
                if (Log.IsDebugEnabled)
                    Log.Debug("DeleteFiles: '{0}'", remotePath);
#endif

                if (String.IsNullOrEmpty(remotePath))
                    throw new ArgumentNullException("remotePath");

                Uri rootUri;
                InternalFtpClient client = CreateClient(out rootUri);

                if (remotePath.EndsWith("/"))
                    remotePath += "*";

                var separator = RootString[0];
                var paths = remotePath.Split(new[] { separator }, StringSplitOptions.RemoveEmptyEntries);
                
                String activePath = String.Empty;
                foreach (var path in paths.Take(paths.Length-1))
                {
                    activePath += "/" + path;
                    var newDir = new Uri(rootUri, activePath);
                    if (!client.DirectoryExists(newDir))
                    {
                        var message = String.Format("RemotePath not found: {0}", activePath);
                        throw new InvalidOperationException(message);
                    }
                }

                {
                    var uri = new Uri(rootUri, activePath);
                    var files = client.GetFiles(uri);
                    foreach (var file in files)
                    {
                        if (file.Type != FtpEntryType.File)
                            continue;

                        var pattern = paths.Last();
                        pattern = String.Format(@"^{0}$", Regex.Escape(pattern).Replace(@"\*", ".*").Replace(@"\?", "."));
                        if (Regex.IsMatch(file.Name, pattern, RegexOptions.IgnoreCase))
                            client.DeleteFile(file);

                    }
                }

                if (Log.IsInfoEnabled)
                    Log.Info("Files in RemoteDirectory '{0}' deleted", remotePath);
            }
            catch (Exception ex)
            {
                if (Log.IsFatalEnabled)
                    Log.FatalException("DeleteFiles", ex);

                throw;
            }
        }
    }
}
