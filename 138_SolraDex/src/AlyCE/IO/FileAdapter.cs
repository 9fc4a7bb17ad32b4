/*
 * Wraps a resource-layer file object behind the shared IFile interface, so callers work only with
 * shared types. Each property and operation forwards to the wrapped object. Enums are converted to
 * shared values on the way out and to resource values on the way in. The wrapped object is fixed
 * at construction. Folder builds its adapter on first read and keeps it, and Dispose releases
 * both. Methods that take another IFile or IFolder cast it back to this assembly's adapter type to
 * reach the wrapped object.
 */
using System;
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.Shared.IO;

namespace SolraDex.AlyCE.IO
{
    internal class FileAdapter : IFile
    {
        /// <summary>
        /// Never null after construction, because a null argument is replaced by a new instance,
        /// and never reassigned afterwards.
        /// </summary>
        private readonly FWBO_RESOURCE.CLSFW_FILE _file;
        /// <summary>
        /// Cached adapter for the wrapped file's folder; it stays null until Folder is first read,
        /// and Dispose releases it only if it was created.
        /// </summary>
        private IFolder _folder;
        private bool _disposed = false;

        /// <summary>
        /// Chains to the other constructor with null, so the adapter wraps a newly created resource
        /// file.
        /// </summary>
        public FileAdapter() : this(null)
        {
        }

        public FileAdapter(FWBO_RESOURCE.CLSFW_FILE file)
        {
            if (file == null)
            {
                file = new FWBO_RESOURCE.CLSFW_FILE();
            }

            _file = file;
        }
        /// <summary>
        /// Exposes the wrapped object to other adapters in this assembly, as CopyTo does with the
        /// destination file.
        /// </summary>
        internal FWBO_RESOURCE.CLSFW_FILE AdaptedFile
        {
            get
            {
                return _file;
            }
        }

        public bool CreateIfNotExists
        {
            get
            {
                return _file.CreateIfNotExists;
            }
        }

        public string FileName
        {
            get
            {
                return _file.FileName;
            }
        }

        public string CompleteFileName
        {
            get { return _file.CompleteFileName; }
        }

        public FileType FileType
        {
            get { return _file.FileType.ToShared(); }
        }

        public IFolder Folder
        {
            get
            {
                // Built once and reused, so repeated reads return the same adapter; if the wrapped
                // folder is null, FolderAdapter wraps a new one instead.
                if (_folder == null)
                {
                    _folder = new FolderAdapter(_file.Folder);
                }
                return _folder;
            }
        }

        public OpenFileMode OpenFileMode
        {
            get
            {
                return _file.OpenFileMode.ToShared();
            }
        }

        public bool OverWrite
        {
            get
            {
                return _file.OverWrite;
            }
        }

        public string RelativePath
        {
            get
            {
                return _file.RelativePath;
            }
        }
        public string ServerAbsolutePath
        {
            get { return _file.ServerAbsolutePath; }
        }

        public string WorkingFolder
        {
            get { return _file.WorkingFolder; }
        }

        public string FileDateTime
        {
            // Returned as text from the wrapped value's parameterless ToString.
            get { return _file.FileDateTime.ToString(); }
        }

        public int FileSize
        {
            get { return (int)_file.FileSize; }
        }

        public void Close()
        {
            _file.Close();
        }

        public void Create()
        {
            _file.Create();
        }

        public void CreateWithOverWrite(bool overWrite)
        {
            _file.CreateWithOverWrite(overWrite);
        }

        /// <summary>
        /// Releases the wrapped file and, if Folder was ever read, its folder adapter, which in
        /// turn releases the underlying folder object. The flag makes later calls do nothing. With
        /// disposing false nothing is released, yet the flag is still set.
        /// </summary>
        protected virtual void Dispose(bool disposing)
        {
            if (!_disposed)
            {
                if (disposing)
                {
                    if (_file != null)
                    {
                        _file.Dispose();
                    }
                    if (_folder != null)
                    {
                        _folder.Dispose();
                    }
                }
            }
            _disposed = true;
        }

        public void Dispose()
        {
            Dispose(true);
            // Keeps the runtime from finalizing this instance, following the standard dispose
            // pattern.
            GC.SuppressFinalize(this);
        }

        public string FileExtension()
        {
            return _file.FileExtension;
        }

        public void OpenForRead()
        {
            _file.OpenForRead();
        }

        public void OpenForWrite(bool createIfNotExists, bool overWrite)
        {
            _file.OpenForWrite(createIfNotExists, overWrite);
        }

        /// <summary>
        /// The shared enums are converted to their resource-layer counterparts before forwarding;
        /// the defaults are an empty relative path and CloseFile, and the same applies to the other
        /// InitializeFrom methods.
        /// </summary>
        public void InitializeFromFixedFolder(FixedPath path, string fileName, string relativePath = "", OpenFileMode openFileMode = OpenFileMode.CloseFile)
        {
            AdaptedFile.InitializeFromFixedFolder(path.ToFw(), fileName, relativePath, openFileMode.ToFw());
        }

        public void InitializeFromSystemFolder(SystemPath path, string fileName, string relativePath = "", OpenFileMode openFileMode = OpenFileMode.CloseFile)
        {
            AdaptedFile.InitializeFromSystemFolder(path.ToFw(), fileName, relativePath, openFileMode.ToFw());
        }

        public void InitializeFromManualServerFolder(string FileName, string relativePath = "", OpenFileMode openFileMode = OpenFileMode.CloseFile)
        {
            AdaptedFile.InitializeFromManualServerFolder(FileName, relativePath, openFileMode.ToFw());
        }

        public void InitializeFromServerFolder(int serverFilePath, string fileName, string relativePath = "", OpenFileMode openFileMode = OpenFileMode.CloseFile)
        {
            AdaptedFile.InitializeFromServerFolder(serverFilePath, fileName, relativePath, openFileMode.ToFw());
        }

        public void InitializeFromFolder(IFolder folder, string fileName, string relativePath = "", OpenFileMode openFileMode = OpenFileMode.CloseFile)
        {
            // Checked first, so a null argument gives ArgumentNullException rather than a
            // NullReferenceException when AdaptedFolder is read.
            if (folder == null)
            {
                throw new ArgumentNullException("folder");
            }
            // Only a FolderAdapter is accepted; any other IFolder implementation throws
            // InvalidCastException here.
            FolderAdapter folderAdapter = (FolderAdapter)folder;
            AdaptedFile.InitializeFromFolder(folderAdapter.AdaptedFolder, fileName, relativePath, openFileMode.ToFw());
        }

        public void CopyTo(IFile destFile, bool overWrite = false)
        {
            if (destFile == null)
            {
                throw new ArgumentNullException("destFile");
            }
            // Only a FileAdapter is accepted as the destination; any other IFile implementation
            // throws InvalidCastException before anything is copied.
            FileAdapter fileAdapter = (FileAdapter)destFile;
            AdaptedFile.CopyTo(fileAdapter.AdaptedFile, overWrite);
        }
    }
}
