/*
 * Implements IFileSystem by forwarding almost every call to one CLSFW_FILESYSTEM created in the
 * constructor. Public enums are converted to framework values with ToFw, and IFile or IFolder
 * arguments are unwrapped by casting to FileAdapter or FolderAdapter. Framework files and folders
 * coming back are rewrapped through two private helpers that turn null into null. Drive and
 * location descriptions go through a lazily created helper file adapter instead. Dispose releases
 * both the file system and that helper.
 */
namespace SolraDex.AlyCE.IO
{
    using System;
    using System.Reflection;
    using Shared.IO;
    using FWBO_RESOURCE;

    internal class InternalFileSystem : IFileSystem
    {
        /// <summary>
        /// Used by every file and folder operation below; the description queries use the helper
        /// file instead. Disposed by Dispose.
        /// </summary>
        private CLSFW_FILESYSTEM _fileSystem;
        /// <summary>
        /// Created on first use by TempFile and disposed with this object; it stays null if no
        /// description method is called.
        /// </summary>
        private FileAdapter _tempFile;
        /// <summary>
        /// Ensures Dispose(bool) releases the owned objects only once.
        /// </summary>
        private bool _disposed;

        public InternalFileSystem()
        {
            this._fileSystem = new CLSFW_FILESYSTEM();
        }



        #region Public 
        /// <summary>
        /// TResource must be an interface. The tests run in order, and the first interface the
        /// requested type derives from picks the adapter, so IFile, checked last, only catches
        /// types that match none of the others. For example, CreateResource&lt;IFolder&gt;() passes
        /// the first test and returns a new FolderAdapter. Every call builds a new, unshared
        /// adapter.
        /// </summary>
        public TResource CreateResource<TResource>() where TResource : class , IResource
        {
            Type type = typeof(TResource);
            if (!type.IsInterface) {
                throw new ArgumentException(string.Format("Generic TResource type '{0}' should be an interface", type.Name));
            }
            if (typeof(IFolder).IsAssignableFrom(type)) {
                // Casting through object is needed to return a concrete class as the type
                // parameter.
                return (TResource)(object)(new FolderAdapter());
            }
            if (typeof(IFileTXT).IsAssignableFrom(type))
            {
                return (TResource)(object)(new FileTXTAdapter());
            }
            if (typeof(IFileZIP).IsAssignableFrom(type))
            {
                return (TResource)(object)(new FileZIPAdapter());
            }
            if (typeof(IFileXML).IsAssignableFrom(type))
            {
                return (TResource)(object)(new FileXMLAdapter());
            }
            if (typeof(IFile).IsAssignableFrom(type))
            {
                return (TResource)(object)(new FileAdapter());
            }
            throw new ArgumentException(string.Format("Generic TResource type '{0}' not supported", type.Name));
        }

        /// <summary>
        /// The drive list is read through the helper file adapter, not through _fileSystem.
        /// </summary>
        public string[] GetDriveNames()
        {
            return TempFile.AdaptedFile.GetDriveNames();
        }

        public string GetFileLocationDescription(FilesLocation location)
        {
            // The enum is passed as its integer value instead of through a ToFw conversion.
            return TempFile.AdaptedFile.GetFileLocationDescription((int)location);
        }

        public string GetFixedPathDescription(FixedPath path)
        {
            // The fixed path is converted with ToFw and the description is read from the helper
            // file.
            return TempFile.AdaptedFile.GetFixedPathDescription(path.ToFw());
        }

        public string GetSystemPathDescription(SystemPath path)
        {
            return TempFile.AdaptedFile.GetSystemPathDescription(path.ToFw());
        }

        #endregion

        #region Private
        /// <summary>
        /// Creates a single FileAdapter through CreateResource&lt;IFile&gt;() on first access and
        /// reuses it for all description queries. The cast relies on that call returning a
        /// FileAdapter.
        /// </summary>
        private FileAdapter TempFile
        {
            get
            {
                if (_tempFile == null)
                {
                    _tempFile = (FileAdapter) CreateResource<IFile>();
                }
                return _tempFile;
            }
        }


        #endregion

        public string StatusDescription
        {
            get
            {
                return this._fileSystem.StatusDescription;
            }
        }

        /// <summary>
        /// Disposes the framework file system and the helper file. The null checks let disposal run
        /// even when TempFile was never used.
        /// </summary>
        protected virtual void Dispose(bool disposing)
        {
            if (!this._disposed)
            {
                if (disposing)
                {
                    if (this._fileSystem != null)
                    {
                        this._fileSystem.Dispose();
                    }
                    if (_tempFile != null)
                    {
                        _tempFile.Dispose();
                    }
                }
            }
            // Set whatever the disposing flag, so a later Dispose(true) no longer releases the
            // owned objects.
            this._disposed = true;
        }
        public void Dispose()
        {
            this.Dispose(true);
            GC.SuppressFinalize(this);
        }
        public bool FileExistsFromFixedFolder(FixedPath filePath, string fileName, string relativePath = "")
        {

            // The path enum is converted with ToFw before forwarding; the boolean comes straight
            // from the framework.
            return this._fileSystem.FileExistsFromFixedFolder(filePath.ToFw(), fileName, relativePath);
        }

        public bool FileExistsFromSystemFolder(FixedPath systemFilePath, string fileName, string relativePath = "")
        {

            return this._fileSystem.FileExistsFromSystemFolder(systemFilePath.AsSystemPath(), fileName, relativePath);

        }

        /// <summary>
        /// A null folder throws ArgumentNullException, and any IFolder that is not a FolderAdapter
        /// throws InvalidCastException on the cast.
        /// </summary>
        public bool FileExistsFromFolder(IFolder folder, string fileName, string relativePath = "")
        {
            if (folder == null)
            {
                throw new ArgumentNullException("folder");
            }
            FolderAdapter adaptedFolder = (FolderAdapter)folder;
            
           return this._fileSystem.FileExistsFromFolder(adaptedFolder.AdaptedFolder, fileName, relativePath);

        }



        public string GetTempName(string extension)
        {
            return this._fileSystem.GetTempName(extension);
        }

        /// <summary>
        /// Both files are null-checked before either cast, so a missing argument fails with its own
        /// parameter name instead of a cast or framework error.
        /// </summary>
        public bool CopyFile(IFile source, IFile destination, bool silent = true)
        {
            if (source == null)
            {
                throw new ArgumentNullException("source");
            }
            if (destination == null)
            {
                throw new ArgumentNullException("destination");
            }
            // outFile is the copy source and inFile the destination, in the order the framework
            // call takes them.
            FileAdapter outFile = (FileAdapter)source;
            FileAdapter inFile = (FileAdapter)destination;
            
            return this._fileSystem.CopyFile(outFile.AdaptedFile, inFile.AdaptedFile, silent);
        }

        public bool DeleteFile(IFile file, bool silent = true)
        {
            if (file == null)
            {
                throw new ArgumentNullException("file");
            }
            FileAdapter outFile = (FileAdapter)file;
            return this._fileSystem.DeleteFile(outFile.AdaptedFile, silent);
        }

        /// <summary>
        /// Each argument is converted to its framework value and forwarded in the framework's
        /// order, where fileMode comes before relativePath. A null framework file becomes a null
        /// IFile.
        /// </summary>
        public IFile OpenFileFromFixedFolder(FileType fileType, FixedPath fixedFilePath, string fileName, OpenFileMode fileMode, string relativePath = "", bool createIfNotExists = false, bool overWrite = false)
        {
            CLSFW_FILE file = this._fileSystem.OpenFileFromFixedFolder(fileType.ToFw(), fixedFilePath.ToFw(), fileName, fileMode.ToFw(), relativePath, createIfNotExists, overWrite);
            return this.GetFileFromWrappedFile(file);
        }

        /// <summary>
        /// The Get variants take relativePath before fileMode and default to read mode, unlike the
        /// Open variants, and they forward in that same order.
        /// </summary>
        public IFile GetFileFromFixedFolder(FileType fileType, FixedPath filePath, string fileName, string relativePath = "", OpenFileMode fileMode = OpenFileMode.Read)
        {
            CLSFW_FILE file = this._fileSystem.GetFileFromFixedFolder(fileType.ToFw(), filePath.ToFw(), fileName, relativePath, fileMode.ToFw());
            return this.GetFileFromWrappedFile(file);
        }

        public IFile OpenFileFromSystemFolder(FileType fileType, SystemPath envFilePath, string fileName, OpenFileMode fileMode, string relativePath = "", bool createIfNotExists = false, bool overWrite = false)
        {
            CLSFW_FILE file = this._fileSystem.OpenFileFromSystemFolder(fileType.ToFw(), envFilePath.ToFw(), fileName, fileMode.ToFw(), relativePath, createIfNotExists, overWrite);
            return this.GetFileFromWrappedFile(file);

        }

        public IFile GetFileFromSystemFolder(FileType fileType, SystemPath envFilePath, string fileName, string relativePath = "", OpenFileMode fileMode = OpenFileMode.Read)
        {
            CLSFW_FILE file = this._fileSystem.GetFileFromSystemFolder(fileType.ToFw(), envFilePath.ToFw(), fileName, relativePath, fileMode.ToFw());
            return this.GetFileFromWrappedFile(file);
        }

        /// <summary>
        /// Works like OpenFileFromFixedFolder but starts from a folder adapter, which is unwrapped
        /// after the null check.
        /// </summary>
        public IFile OpenFileFromFolder(FileType fileType, IFolder folder, string fileName, OpenFileMode fileMode, string relativePath = "", bool createIfNotExists = false, bool overWrite = false)
        {
            if (folder == null)
            {
                throw new ArgumentNullException("folder");
            }
            FolderAdapter adaptedFolder = (FolderAdapter)folder;

            CLSFW_FILE file = this._fileSystem.OpenFileFromFolder(fileType.ToFw(), adaptedFolder.AdaptedFolder, fileName, fileMode.ToFw(), relativePath, createIfNotExists, overWrite);
            return this.GetFileFromWrappedFile(file); 
        }

        /// <summary>
        /// Rejects a null folder before the cast; a missing framework file comes back as null.
        /// </summary>
        public IFile GetFileFromFolder(FileType fileType, IFolder folder, string fileName, string relativePath = "", OpenFileMode fileMode = OpenFileMode.Read)
        {
            if (folder == null)
            {
                throw new ArgumentNullException("folder");
            }
            FolderAdapter adaptedfolder = (FolderAdapter)folder;
            CLSFW_FILE file = this._fileSystem.GetFileFromFolder(fileType.ToFw(), adaptedfolder.AdaptedFolder, fileName, relativePath, fileMode.ToFw());
            return this.GetFileFromWrappedFile(file);
        }

        /// <summary>
        /// Returns null when the framework yields no folder, through GetFolderFromWrappedFolder.
        /// </summary>
        public IFolder GetFolderFromFixedFolder(FixedPath fixedFilePath, string relativePath = "")
        {
            CLSFW_FOLDER folder = this._fileSystem.GetFolderFromFixedFolder(fixedFilePath.ToFw(), relativePath);

            return this.GetFolderFromWrappedFolder(folder);

        }

        public IFolder GetFolderFromSystemFolder(SystemPath filePath, string relativePath = "")
        {
            CLSFW_FOLDER folder = this._fileSystem.GetFolderFromSystemFolder(filePath.ToFw(), relativePath);

            return this.GetFolderFromWrappedFolder(folder);
        }

        /// <summary>
        /// Looks up relativePath from the given folder adapter. A null folder throws before the
        /// cast, and a missing result becomes null.
        /// </summary>
        public IFolder GetFolderFromFolder(IFolder folder, string relativePath = "")
        {
            if (folder == null)
            {
                throw new ArgumentNullException("folder");
            }
            FolderAdapter adaptedfolder = (FolderAdapter)folder;
            CLSFW_FOLDER cLSFW_FOLDER = this._fileSystem.GetFolderFromFolder(adaptedfolder.AdaptedFolder, relativePath);


            return this.GetFolderFromWrappedFolder(cLSFW_FOLDER);
        }



        public bool FolderExistsFromFixedFolder(FixedPath fixedFilePath, string relativePath = "")
        {
            return this._fileSystem.FolderExistsFromFixedFolder(fixedFilePath.ToFw(), relativePath);
        }
        public bool FolderExistsFromSystemFolder(FixedPath systemFilePath, string relativePath = "")
        {
            return this._fileSystem.FolderExistsFromSystemFolder(systemFilePath.AsSystemPath(), relativePath);
        }
        public bool FolderExistsFromFolder(IFolder folder, string relativePath = "")
        {
            if (folder == null)
            {
                throw new ArgumentNullException("folder");
            }
            FolderAdapter adaptedfolder = (FolderAdapter)folder;
            return this._fileSystem.FolderExistsFromFolder(adaptedfolder.AdaptedFolder, relativePath);

        }



        public string GetUniqueName()
        {
            return this._fileSystem.GetUniqueName();
        }

        /// <summary>
        /// The framework result is wrapped, or null is returned if the framework created no folder
        /// object.
        /// </summary>
        public IFolder CreateFolderFromFixedFolder(FixedPath fixedFilePath, string folderPath)
        {
            CLSFW_FOLDER folder = this._fileSystem.CreateFolderFromFixedFolder(fixedFilePath.ToFw(), folderPath);
            return this.GetFolderFromWrappedFolder(folder);
        }

        public IFolder CreateFolderFromSystemFolder(SystemPath systemFilePath, string folderPath)
        {
            CLSFW_FOLDER folder = this._fileSystem.CreateFolderFromSystemFolder(systemFilePath.ToFw(), folderPath);
            return this.GetFolderFromWrappedFolder(folder);
        }

        public IFolder CreateFolderFromFolder(IFolder folder, string folderPath)
        {
            if (folder == null)
            {
                throw new ArgumentNullException("folder");
            }
            FolderAdapter adaptedFolder = (FolderAdapter)folder;
            CLSFW_FOLDER folder2 = this._fileSystem.CreateFolderFromFolder(adaptedFolder.AdaptedFolder, folderPath);
            return this.GetFolderFromWrappedFolder(folder2);
        }

        /// <summary>
        /// recursive defaults to true and is forwarded as given.
        /// </summary>
        public bool DeleteFolderFromFixedFolder(FixedPath fixedFilePath, string folderPath, bool recursive = true)
        {
            return this._fileSystem.DeleteFolderFromFixedFolder(fixedFilePath.ToFw(), folderPath, recursive);
        }

        public bool DeleteFolderFromSystemFolder(SystemPath systemFilePath, string folderPath, bool recursive = true)
        {
            return this._fileSystem.DeleteFolderFromSystemFolder(systemFilePath.ToFw(), folderPath, recursive);
        }

        public bool DeleteFolderFromFolder(IFolder folder, string folderPath, bool recursive = true)
        {
            if (folder == null)
            {
                throw new ArgumentNullException("folder");
            }
            FolderAdapter adaptedFolder = (FolderAdapter)folder;
            return this._fileSystem.DeleteFolderFromFolder(adaptedFolder.AdaptedFolder, folderPath, recursive);
        }


        /// <summary>
        /// The path-based variants take complete path strings, so only enum arguments need
        /// conversion.
        /// </summary>
        public IFolder CreateFolderFromPath(string completePath, string folderPath)
        {
            CLSFW_FOLDER folder = this._fileSystem.CreateFolderFromPath(completePath, folderPath);
            return this.GetFolderFromWrappedFolder(folder);
        }

        public bool DeleteFolderFromPath(string completePath, string folderPath, bool recursive = true)
        {
            return this._fileSystem.DeleteFolderFromPath(completePath, folderPath, recursive);

        }

        public IFile GetFileFromPath(FileType fileType, string completeFileName, string relativePath = "", OpenFileMode openFileMode = OpenFileMode.Read)
        {
            CLSFW_FILE file = this._fileSystem.GetFileFromPath(fileType.ToFw(), completeFileName, relativePath, openFileMode.ToFw());
            return this.GetFileFromWrappedFile(file);

        }

        public IFolder GetFolderFromPath(string completePath, string relativePath = "")
        {
            CLSFW_FOLDER folder = this._fileSystem.GetFolderFromPath(completePath, relativePath);
            return this.GetFolderFromWrappedFolder(folder);

        }

        public IFile OpenFileFromPath(FileType fileType, string completeFileName, OpenFileMode fileMode, string relativePath = "", bool createIfNotExists = false, bool overWrite = false)
        {
            CLSFW_FILE file = this._fileSystem.OpenFileFromPath(fileType.ToFw(), completeFileName, fileMode.ToFw(), relativePath, createIfNotExists, overWrite);
            return this.GetFileFromWrappedFile(file);
        }

        /// <summary>
        /// The _ANSI variants take no FileType, so only the path enum and the open mode are
        /// converted.
        /// </summary>
        public IFile OpenFileFromSystemFolder_ANSI(SystemPath envFilePath, string fileName, OpenFileMode fileMode, string relativePath = "", bool createIfNotExists = false, bool overWrite = false)
        {
            CLSFW_FILE file = this._fileSystem.OpenFileFromSystemFolder_ANSI(envFilePath.ToFw(), fileName, fileMode.ToFw(), relativePath, createIfNotExists, overWrite);
            return this.GetFileFromWrappedFile(file);
        }

        public IFile OpenFileFromFolder_ANSI(IFolder folder, string fileName, OpenFileMode fileMode, string relativePath = "", bool createIfNotExists = false, bool overWrite = false)
        {
            if (folder == null)
            {
                throw new ArgumentNullException("folder");
            }
            FolderAdapter adaptedfolder = (FolderAdapter)folder;
            CLSFW_FILE file = this._fileSystem.OpenFileFromFolder_ANSI(adaptedfolder.AdaptedFolder, fileName, fileMode.ToFw(), relativePath, createIfNotExists, overWrite);
            return this.GetFileFromWrappedFile(file);
        }

        public IFile OpenFileFromPath_ANSI(string completeFileName, OpenFileMode fileMode, string relativePath = "", bool createIfNotExists = false, bool overWrite = false)
        {
            CLSFW_FILE file = this._fileSystem.OpenFileFromPath_ANSI(completeFileName, fileMode.ToFw(), relativePath, createIfNotExists, overWrite);
            return this.GetFileFromWrappedFile(file);
        }

        public IFile OpenFileFromFixedFolder_ANSI(FixedPath fixedFilePath, string fileName, OpenFileMode fileMode, string relativePath = "", bool createIfNotExists = false, bool overWrite = false)
        {
            CLSFW_FILE file = this._fileSystem.OpenFileFromFixedFolder_ANSI(fixedFilePath.ToFw(), fileName, fileMode.ToFw(), relativePath, createIfNotExists, overWrite);
            return this.GetFileFromWrappedFile(file);
        }

        /// <summary>
        /// extension is typed object and passed to the framework as is; the result is wrapped as a
        /// plain IFile.
        /// </summary>
        public IFile GenerateServerTemporaryFile(object extension)
        {
            CLSFW_FILE file = this._fileSystem.GenerateServerTemporaryFile(extension);
            return this.GetFileFromWrappedFile(file);

        }

        /// <summary>
        /// Wraps the framework text file in a FileTXTAdapter with its own inline null check,
        /// because GetFileFromWrappedFile only produces plain FileAdapter objects.
        /// </summary>
        public IFileTXT GenerateServerTemporaryTxtFile(object extension)
        {
            CLSFW_TEXTFILE file = this._fileSystem.GenerateServerTemporaryTxtFile(extension);
            if (file == null)
            {
                return null;
            }
            return new FileTXTAdapter(file);
        }

        /// <summary>
        /// Uses the same null checks and casts as CopyFile; silent is forwarded unchanged.
        /// </summary>
        public bool MoveFile(IFile source, IFile destination, bool silent = true)
        {
            if (source == null)
            {
                throw new ArgumentNullException("source");
            }
            if (destination == null)
            {
                throw new ArgumentNullException("destination");
            }
            FileAdapter adaptedSource = (FileAdapter)source;
            FileAdapter adaptedDestination = (FileAdapter)destination;

            return this._fileSystem.MoveFile(adaptedSource.AdaptedFile, adaptedDestination.AdaptedFile, silent);
        }

        public bool IsWebSGDOn()
        {
            return _fileSystem.IsWebSGDOn();
        }

        public bool IsClientResourceUsable()
        {
            return _fileSystem.IsClientResourceUsable();
        }

        public string GetHostName()
        {
            return _fileSystem.GetHostName();
        }


        #region Methods

        /// <summary>
        /// Null-preserving wrapper for framework folders, used by every method here that returns an
        /// IFolder.
        /// </summary>
        private IFolder GetFolderFromWrappedFolder(CLSFW_FOLDER folder)
        {
            if (folder == null)
            {
                return null;
            }
            return new FolderAdapter(folder);
        }

        /// <summary>
        /// Null-preserving wrapper for framework files, used by every public method here whose
        /// return type is IFile.
        /// </summary>
        private IFile GetFileFromWrappedFile(CLSFW_FILE file)
        {
            if (file == null)
            {
                return null;
            }
            return new FileAdapter(file);
        }

        #endregion
    }
}
