using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Security.AccessControl;
using System.Security.Principal;
using System.Text;
using System.Threading;
using SolraDex.AlyCE.ProjectGenerator.Model;
using System.Security;
using SolraDex.AlyCE.ProjectGenerator.Utils;

namespace SolraDex.AlyCE.ProjectGenerator.IO
{
    /// <summary>
    /// Utility class regarding file operation TFS does not manage.
    /// </summary>
    internal static class FileUtils
    {
        #region [ public Methods ]

        /// <summary>
        /// Create the directory structure given in parameter and build the missing directory.
        /// </summary>
        /// <param name="structure"></param>
        /// <returns></returns>
        public static bool BuildDirectoryTree(IFileSystemStructure structure)
        {
            // The base folder and every fragment folder are created. Returns true only when this
            // call created the base folder.
            var created = false;
            if (!ExistLocation(structure.BaseLocation))
            {
                Directory.CreateDirectory(structure.BaseLocation);
                created = true;
            }
            foreach (var mapping in structure.MappingFragments)
                CreateDir(Combine(structure.BaseLocation, mapping.FragmentLocation));
            return created;
        }

        /// <summary>
        /// Check the existence of the directory structure given in parameter.
        /// </summary>
        /// <param name="structure"></param>
        /// <returns></returns>
        public static bool ExistDirectoryTree(IFileSystemStructure structure)
        {
            if (!ExistLocation(structure.BaseLocation))
                return false;

            // Every fragment folder must exist; a structure with no fragments only needs its base
            // folder.
            return structure.MappingFragments.All(mapping =>
                ExistLocation(Combine(structure.BaseLocation, mapping.FragmentLocation)));
        }

        public static bool IsReadonlyDirectoryTree(IFileSystemStructure appSlnDirectoryStructure)
        {
            // True if the base folder or any fragment folder carries the read-only flag; paths
            // that do not exist count as writable.
            if (IsReadonly(appSlnDirectoryStructure.BaseLocation))
                return true;

            return
                appSlnDirectoryStructure.MappingFragments.Any(
                    sourceMapping =>
                        IsReadonly(Combine(appSlnDirectoryStructure.BaseLocation, sourceMapping.FragmentLocation)));
        }

        public static void RemoveReadonly(IFileSystemStructure appSlnDirectoryStructure)
        {
            // Works from the base folder, so the flag is cleared on its whole tree only.
            RemoveReadonly(appSlnDirectoryStructure.BaseLocation);
        }

        public static string GetRelativePath(string startLocation, string endLocation)
        {
            try
            {
                // Start and end paths are attached to the exception data before rethrowing; keys
                // already present are kept so an inner call's values win.
                return NativeMethods.GetRelativePath(startLocation, endLocation);
            }
            catch (Exception e)
            {
                if (!e.Data.Contains("StartLocation"))
                    e.Data.Add("StartLocation", startLocation);
                if (!e.Data.Contains("EndLocation"))
                    e.Data.Add("EndLocation", endLocation);
                // throw without an operand keeps the original stack trace.
                throw;
            }
        }

        /// <summary>
        /// Check the existence of the directory given in parameter.
        /// </summary>
        /// <param name="applicationLocation"></param>
        /// <returns></returns>
        public static bool ExistLocation(this string applicationLocation)
        {
            return Directory.Exists(applicationLocation);
        }

        /// <summary>
        /// Check the existence of the file given in parameter.
        /// </summary>
        /// <param name="location"></param>
        /// <returns></returns>
        public static bool FileExists(string location)
        {
            return File.Exists(location);
        }

        /// <summary>
        /// Delete file or directory given in parameter
        /// </summary>
        /// <param name="location"></param>
        public static void Delete(string location)
        {
            if (File.Exists(location))
            {
                // File.Delete fails on a read-only file, so the flag is cleared first.
                ClearReadonly(location);
                File.Delete(location);
            }
            else if (Directory.Exists(location))
            {
                RemoveReadonly(location);
                // A path that is neither file nor folder is silently ignored.
                DeleteDirectory(location);
            }
        }

        /// <summary>
        /// Delete file or directory given in parameter
        /// </summary>
        /// <param name="targetDir">The target dir.</param>
        public static void DeleteDirectory(string targetDir)
        {
            // Directory.Delete with recursive false needs an empty folder, so files go first and
            // sub-folders are emptied depth first. Read-only flags are not cleared here; callers
            // go through Delete for that.
            var files = Directory.GetFiles(targetDir);
            var dirs = Directory.GetDirectories(targetDir);

            foreach (var file in files)
                File.Delete(file);

            foreach (var dir in dirs)
                DeleteDirectory(dir);

            Directory.Delete(targetDir, false);
        }

        /// <summary>
        /// Writes given text content to a file.
        /// </summary>
        /// <param name="location">Target file path.</param>
        /// <param name="content"></param>
        public static void WriteFile(string location, string content)
        {
            // Text is written as UTF-8, which File.WriteAllText writes with a byte order mark.
            WriteFile(location, content, Encoding.UTF8);
        }
        public static void WriteFile(string location, byte[] content)
        {
	        // Unlike the text overloads, the parent folder is not created, so it must already
	        // exist.
	        File.WriteAllBytes(location, content);
	        // Normal is dropped when combined with another flag, so the file ends up marked
	        // Temporary only.
	        File.SetAttributes(location, FileAttributes.Normal | FileAttributes.Temporary);
	        FileSecurity fileSecurity = File.GetAccessControl(location);
	        // Grants the current user name full control on top of the inherited rules.
	        FileSystemAccessRule permission = new FileSystemAccessRule(Environment.UserName ,FileSystemRights.FullControl, AccessControlType.Allow);
	        fileSecurity.AddAccessRule(permission);
	        File.SetAccessControl(location, fileSecurity);
        }

        /// <summary>
        /// Writes given text content to a file.
        /// </summary>
        /// <param name="location">Target file path.</param>
        /// <param name="content"></param>
        /// <param name="encoding"></param>
        public static void WriteFile(string location, string content, Encoding encoding)
        {
            // The parent folder is created on demand, so the target may sit in a new folder.
            string directoryName = GetDirectoryName(location);
            if (!ExistLocation(directoryName))
                CreateDir(directoryName);

            File.WriteAllText(location, content, encoding);
        }

        /// <summary>
        /// Concat collection of location into one string using system separator.
        /// </summary>
        /// <param name="locations"></param>
        /// <returns></returns>
        public static string Combine(params string[] locations)
        {
            // A rooted later segment discards everything before it, and a null segment throws.
            return Path.Combine(locations);
        }

        /// <summary>
        /// Concat file extension into location.
        /// </summary>
        /// <param name="location"></param>
        /// <param name="extension"></param>
        /// <returns></returns>
        public static string SetExtension(string location, string extension)
        {
            return Path.ChangeExtension(location, extension);
        }

        /// <summary>
        /// Get parent directory name of given directory.
        /// </summary>
        /// <param name="location"></param>
        /// <returns></returns>
        public static string GetParentDirectory(string location)
        {
            // Throws for a root path, where GetParent returns null.
            return Directory.GetParent(location).FullName;
        }

        /// <summary>
        /// Get directory name of given file.
        /// </summary>
        /// <param name="location"></param>
        /// <returns></returns>
        public static string GetDirectoryName(string location)
        {
            return Path.GetDirectoryName(location);
        }

        /// <summary>
        /// Retrieves the directory separator char of the current platform.
        /// </summary>
        public static char DirectorySeparatorChar
        {
            get { return Path.DirectorySeparatorChar; }
        }

        /// <summary>
        /// Returns filename without extension given complete location
        /// </summary>
        /// <param name="fileName"></param>
        /// <returns></returns>
        public static string GetFileNameWithoutExtension(string fileName)
        {
            return Path.GetFileNameWithoutExtension(fileName);
        }

        /// <summary>
        /// Returns filename with extension given complete location
        /// </summary>
        /// <param name="fileName"></param>
        /// <returns></returns>
        public static string GetFileName(string fileName)
        {
            return Path.GetFileName(fileName);
        }

        /// <summary>
        /// Returns the complete location of a file or directory.
        /// </summary>
        /// <param name="location"></param>
        /// <returns></returns>
        public static string GetFullPath(string location)
        {
            return Path.GetFullPath(location);
        }

        /// <summary>
        /// Check if a file is readon.
        /// </summary>
        /// <param name="location">Target file path.</param>
        /// <returns></returns>
        public static bool IsReadonly(string location)
        {
            // Folders are checked first; a missing path reports false rather than throwing.
            if (Directory.Exists(location))
            {
                var dirInfo = new DirectoryInfo(location);
                return (dirInfo.Attributes).HasFlag(FileAttributes.ReadOnly);
            }

            if (File.Exists(location))
            {
                var fileInfo = new FileInfo(location);
                return fileInfo.IsReadOnly;
            }

            return false;
        }

        #endregion

        #region [ public Methods ]

        /// <summary>
        /// A missing file is ignored; an invalid path becomes an UnauthorizedAccessException
        /// carrying the ACL details.
        /// </summary>
        internal static void ClearReadonly(string location)
        {
            try
            {
                var fileInfo = new FileInfo(location);
                if (!fileInfo.Exists) return;
                fileInfo.IsReadOnly = false;
            }
            catch (ArgumentException ae)
            {
                AddDetailedInfoAndThrowException(location, ae);
            }
        }

        /// <summary>
        /// Try to retrieve file or directory ACLs and throw an authorize exception with detailed info.
        /// </summary>
        /// <param name="location"></param>
        /// <param name="ae">The origin exception</param>
        /// <returns></returns>
        private static void AddDetailedInfoAndThrowException(string location, ArgumentException ae)
        {
            // Always throws; the message lists ACLs, owner and current user so access problems can
            // be diagnosed from the log alone.
            var detailedMessage = string.Format("Detailed infos for location '{0}'", location);
            var securityInfo = "There no such file or directory";

            if (Directory.Exists(location))
            {
                var directorySecurity = Directory.GetAccessControl(location);
                securityInfo = GetEnhancedSecurityInfo(directorySecurity);
            }
            else if (File.Exists(location))
            {
                var fileInfo = File.GetAccessControl(location);
                securityInfo = GetEnhancedSecurityInfo(fileInfo);
            }

            // throw exception with information                
            throw new UnauthorizedAccessException(detailedMessage + Environment.NewLine + securityInfo, ae);
        }

        /// <summary>
        /// Remove reasonly flags in result of the file/directory ACL resolution.
        /// </summary>
        /// <param name="location">Target location </param>
        public static void RemoveReadonly(string location)
        {
            // Up to 5 attempts, 5 seconds apart, so the worst case waits 20 seconds before giving
            // up.
            var io = new IoExecutionState
            {
                Try = 1,
                MaxRetries = 5,
                RetryDelay = 5000,
                Location = location
            };


            RemoveReadonlyCore(io);
        }


        /// <summary>
        /// The state struct is passed by value, but the incremented Try travels into the recursive
        /// call, so the count still grows.
        /// </summary>
        private static void RemoveReadonlyCore(IoExecutionState state)
        {
            try
            {
                if (Directory.Exists(state.Location))
                {
                    var dirInfo = new DirectoryInfo(state.Location);
                    ResetFileSystemInfo(dirInfo);
                }
                else if (File.Exists(state.Location))
                {
                    var fileInfo = new FileInfo(state.Location);
                    ResetFileSystemInfo(fileInfo);
                }
            }
            catch (ArgumentException e)
            {
                // Directory is empty or has been created to quickly
                if (state.Try < state.MaxRetries)
                {
                    state.Try += 1;
                    Thread.Sleep(TimeSpan.FromMilliseconds(state.RetryDelay));
                    RemoveReadonlyCore(state);
                }
                else
                {
                    AddDetailedInfoAndThrowException(state.Location, e);
                }
            }
        }

        /// <summary>
        /// Append in given object permission collection
        /// </summary>
        /// <remarks>
        /// Example:
        ///  NT AUTHORITY\IUSR
        ///   - FullControl: Allow
        /// 
        /// 
        /// </remarks>
        /// <param name="fileSystemSecurity"></param>
        /// <returns></returns>
        private static string GetEnhancedSecurityInfo(FileSystemSecurity fileSystemSecurity)
        {
            var sb = new StringBuilder();

            sb.AppendLine("ACL");

            // Both explicit and inherited rules are listed, named as accounts rather than SIDs.
            var accessRules = fileSystemSecurity.GetAccessRules(true, true, typeof(NTAccount));
            foreach (FileSystemAccessRule accessRule in accessRules)
            {
                sb.AppendFormat("\t{0} {1} access for {2}{3}",
                    accessRule.AccessControlType == AccessControlType.Allow ? "provides" : "denies",
                    accessRule.FileSystemRights,
                    accessRule.IdentityReference,
                    Environment.NewLine);
            }

            var ownerIdentity = fileSystemSecurity.GetOwner(typeof(NTAccount));
            sb.AppendLine("OWNER");
            sb.AppendFormat("\t{0}{1}", ownerIdentity, Environment.NewLine);

            var currentWindowsIdentity = WindowsIdentity.GetCurrent();
            if (currentWindowsIdentity != null)
            {
                sb.AppendLine("CURRENT USER");
                sb.AppendFormat("\t{0}{1}", currentWindowsIdentity.Name, Environment.NewLine);
            }

            return sb.ToString();
        }


        /// <summary>
        /// Need generic implementation of FileSystemInfo with not a virtual attributes member.
        /// </summary>
        /// <param name="fsi"></param>
        private static void ResetFileSystemInfo(FileSystemInfo fsi)
        {
            if (fsi.Exists)
            {
                // remove only readonly for now because it's important for building
                fsi.Attributes &= ~FileAttributes.ReadOnly;

                var directoryInfo = fsi as DirectoryInfo;
                if (directoryInfo != null)
                {
                    // Recurses into the whole tree, so a deep folder visits every entry.
                    foreach (var nextFsi in directoryInfo.GetFileSystemInfos())
                        ResetFileSystemInfo(nextFsi);
                }
            }
        }

        /// <summary>
        /// Create directory given location
        /// </summary>
        /// <param name="location"></param>
        public static void CreateDir(this string location)
        {
            Directory.CreateDirectory(location);
        }

        /// <summary>
        /// Copies an existing file to a new file. Overwriting a file of the same name is allowed.
        /// </summary>
        /// <param name="sourceFile"></param>
        /// <param name="destFile"></param>
        /// <param name="overwrite"></param>
        public static void Copy(string sourceFile, string destFile, bool overwrite = false)
        {
            // Empty or null paths and a missing source file are skipped without error.
            if (string.IsNullOrEmpty(sourceFile) || string.IsNullOrEmpty(destFile))
                return;

            if (FileExists(sourceFile))
                File.Copy(sourceFile, destFile, overwrite);
        }

        /// <summary>
        /// Retrieves all files contained in the location given in parameter.
        /// </summary>
        /// <param name="location"></param>
        /// <param name="recursive"></param>
        /// <param name="criteria"></param>
        /// <returns></returns>
        public static IEnumerable<string> GetFiles(string location, bool recursive, string criteria = "*")
        {
            List<string> filesToCopy = new List<string>();
            location = GetFullPath(location);
            // Several patterns may be given, separated by '|' or ','. A file matching two patterns
            // is returned twice.
            foreach (var token in criteria.Split(new[] { '|', ',' }, StringSplitOptions.RemoveEmptyEntries))
            {
                filesToCopy.AddRange(Directory.GetFiles(location, token, recursive ? SearchOption.AllDirectories : SearchOption.TopDirectoryOnly));
            }

            return filesToCopy;
        }

        #endregion [ public Methods ]

        /// <summary>
        /// Retry bookkeeping for RemoveReadonlyCore; RetryDelay is in milliseconds.
        /// </summary>
        private struct IoExecutionState
        {
            public int Try;
            public int MaxRetries;
            public double RetryDelay;
            public string Location;
        }
    }
}
