/*
 * Wraps a resource-layer folder object behind the shared IFolder interface. Queries, listing,
 * creation and deletion pass straight through to the wrapped object. The InitializeFrom methods
 * convert shared path enums to resource values before forwarding. FileAdapter builds one of these
 * for its Folder property and casts IFolder arguments back to this type to reach AdaptedFolder.
 */
using System;
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.Shared.IO;

namespace SolraDex.AlyCE.IO
{
    internal class FolderAdapter:IFolder
    {
        /// <summary>
        /// Never null after construction, because a null argument is replaced by a new instance.
        /// </summary>
        private FWBO_RESOURCE.CLSFW_FOLDER _folder;
        private bool disposed = false;

        public FolderAdapter() : this(null)
        {
        }

        public FolderAdapter(FWBO_RESOURCE.CLSFW_FOLDER folder)
        {
            if (folder == null)
            {
                folder = new FWBO_RESOURCE.CLSFW_FOLDER();
            }

            _folder = folder;
        }

        /// <summary>
        /// Used by FileAdapter.InitializeFromFolder to hand the wrapped folder to the resource
        /// file.
        /// </summary>
        internal FWBO_RESOURCE.CLSFW_FOLDER AdaptedFolder
        {
            get
            {
                return _folder;
            }
        }

        public bool FolderExists
        {
            get
            {
                return _folder.FolderExists;
            }
        }

        public string FolderName
        {
            get
            {
                return _folder.FolderName;
            }
        }

        public string Path
        {
            get
            {
                return _folder.Path;
            }
        }

        public string RelativePath
        {
            get
            {
                return _folder.RelativePath;
            }
        }

        public void CreateRelativePath()
        {
            _folder.CreateRelativePath();
        }

        /// <summary>
        /// recursive defaults to true and is passed through unchanged; the result is whatever the
        /// wrapped folder reports.
        /// </summary>
        public bool DeleteFolder(bool recursive = true)
        {
            return _folder.DeleteFolder(recursive);
        }

        /// <summary>
        /// Releases the wrapped folder only on the first call with disposing true. The flag is set
        /// in every case, so later calls do nothing.
        /// </summary>
        protected virtual void Dispose(bool disposing)
        {
            if (!disposed)
            {
                if (disposing)
                {
                    _folder.Dispose();
                }
            }
            disposed = true;
        }

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        public int FilesCount()
        {
            return _folder.FilesCount();
        }

        /// <summary>
        /// The defaults are an empty pattern and a top-directory-only search; both are passed
        /// through unchanged, as in GetSubFolderNames.
        /// </summary>
        public string[] GetFileNames(string searchPattern = "", System.IO.SearchOption searchOption = System.IO.SearchOption.TopDirectoryOnly)
        {
            return _folder.GetFileNames(searchPattern, searchOption);
        }

        public string[] GetSubFolderNames(string searchPattern = "", System.IO.SearchOption searchOption = System.IO.SearchOption.TopDirectoryOnly)
        {
            return _folder.GetSubFolderNames(searchPattern, searchOption);
        }

        public int SubFoldersCount()
        {
            return _folder.SubFoldersCount();
        }

        /// <summary>
        /// The fixed and system path initializers pass an empty relative path, so only
        /// InitializeFromPath and InitializeFromManualServerPath let callers supply one.
        /// </summary>
        public void InitializeFromSystemPath(SystemPath path)
        {
            this.AdaptedFolder.InitializeFromSystemPath(path.ToFw(), "");
        }

        public void InitializeFromFixedPath(FixedPath path)
        {
            this.AdaptedFolder.InitializeFromFixedPath(path.ToFw(), "");
        }

        public void InitializeFromPath(string path, string relativePath = "")
        {
            this.AdaptedFolder.InitializeFromPath(path, relativePath);
        }

        public void InitializeFromManualServerPath(string relativePath = "")
        {
            this.AdaptedFolder.InitializeFromManualServerPath(relativePath);
        }
    }
}
