/*
 * Adapts a CLSFW_ZIPFILE archive to the shared IFileZIP interface. Before forwarding, it unwraps
 * shared file and folder arguments back to their framework objects, and it wraps an extracted
 * framework file in a new FileAdapter on the way out.
 */
using System;
using SolraDex.AlyCE.Shared.IO;
using FWBO_RESOURCE;

namespace SolraDex.AlyCE.IO
{
    internal class FileZIPAdapter : FileAdapter, IFileZIP
    {
        private CLSFW_ZIPFILE _file = null;

        public FileZIPAdapter()
            : this(new CLSFW_ZIPFILE())
        {
        }

        public FileZIPAdapter(CLSFW_ZIPFILE file)
            : base(file)
        {
            if (file == null)
            {
                file = new CLSFW_ZIPFILE();
            }

            _file = file;
        }

        #region IZIPFile Membros

        public void AddFile(IFile file)
        {
            if (file == null)
            {
                throw new ArgumentNullException("file");
            }

            // The cast assumes the IFile is a FileAdapter; any other implementation throws
            // InvalidCastException here.
            FileAdapter fileAdapter = (FileAdapter)file;
            _file.AddFile(fileAdapter.AdaptedFile);
        }

        public void AddFiles(params IFile[] files)
        {
            // Unlike AddFile, a null array is ignored and null entries are skipped, so only
            // non-null files reach AddFile.
            if (files == null)
            {
                return;
            }

            foreach (var f in files)
            {
                if (f != null)
                {
                    AddFile(f);
                }
            }
        }

        public Boolean AddFolder(IFolder folder)
        {
            if (folder == null)
            {
                throw new ArgumentNullException("folder");
            }

            FolderAdapter folderAdapter = (FolderAdapter)folder;
            return _file.AddFolder(folderAdapter.AdaptedFolder);
        }

        public void ExtractAll(IFolder folder = null, Boolean overWrite = false)
        {
            // This stays null when no folder is given and is forwarded as null, leaving the
            // destination choice to the wrapped ExtractAll.
            CLSFW_FOLDER clsFolder = null;

            if (folder != null)
            {
                clsFolder = ((FolderAdapter)folder).AdaptedFolder;
            }

            _file.ExtractAll(clsFolder, overWrite);
        }

        public IFile ExtractFile(String fileName, IFolder folder = null, Boolean overWrite = false)
        {
            CLSFW_FOLDER clsFolder = null;

            if (folder != null)
            {
                clsFolder = ((FolderAdapter)folder).AdaptedFolder;
            }

            CLSFW_FILE clsFile = _file.ExtractFile(fileName, clsFolder, overWrite);

            // A null from the wrapped extraction is returned as null rather than wrapped.
            // Otherwise the result is a plain FileAdapter, not a typed TXT, XML or ZIP adapter.
            if (clsFile == null)
            {
                return null;
            }

            return new FileAdapter(clsFile);
        }

        public bool IsValid()
        {
            return _file.IsValid();
        }

        public void RenameCompressedFile(string path, string newName)
        {
            _file.RenameCompressedFile(path, newName);
        }

        #endregion IZIPFile Membros
    }
}
