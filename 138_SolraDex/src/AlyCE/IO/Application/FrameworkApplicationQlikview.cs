/*
 * QlikView variant of the generic wrapper that creates its own CLSFW_APPLICATION_QLIKVIEW and
 * forwards edit, BI-file and open calls to it. File arguments are null-checked and then unwrapped
 * by casting to FileAdapter. Framework results are rewrapped in FileAdapter or FileZIPAdapter, and
 * a null result comes back as null instead of an adapter around null.
 */
namespace SolraDex.AlyCE.IO.Application
{
    using System;
    using FWBO_RESOURCE;
    using Shared.IO;

    internal class FrameworkApplicationQlikview : BaseFrameworkApplication<CLSFW_APPLICATION_QLIKVIEW>, Application.IFrameworkApplicationQlikview
    {

        public FrameworkApplicationQlikview()
            : base(new CLSFW_APPLICATION_QLIKVIEW())
        { }

        #region Public

        public bool EditEnabled
        {
            get
            {
                return AdaptedApplication.EditEnabled;
            }
            set
            {
                AdaptedApplication.EditEnabled = value;
            }
        }

        public IFile SavedFile
        {
            get
            {
                // A null framework file maps to a null IFile; otherwise the file is wrapped in a
                // new adapter on each read.
                if (AdaptedApplication.SavedFile == null)
                {
                    return null;
                }
                return new FileAdapter(AdaptedApplication.SavedFile);
            }
        }

        public void AddBIFile(IFile file)
        {
            if (file == null)
            {
                throw new ArgumentNullException("file");
            }
            // A non-FileAdapter IFile throws InvalidCastException here.
            FileAdapter fileAdapter = (FileAdapter)file;

            AdaptedApplication.AddBIFile(fileAdapter.AdaptedFile);
        }

        public void AddServerAbsoluteBIFile(string fileName)
        {
            AdaptedApplication.AddServerAbsoluteBIFile(fileName);
        }

        public IFileZIP BIFiles
        {
            get
            {
                // Read once into a local so the null check and the wrap see the same value.
                CLSFW_ZIPFILE bIFiles = AdaptedApplication.BIFiles;
                if (bIFiles == null)
                {
                    return null;
                }
                return new FileZIPAdapter(bIFiles);
            }
        }

        public void ClearFiles()
        {
            AdaptedApplication.ClearFiles();
        }

        public bool QlikViewOpen(IFile file, string user, string password, string serial="")
        {
            if (file == null)
            {
                throw new ArgumentNullException("file");
            }
            FileAdapter fileAdapter = (FileAdapter)file;

            // The boolean is passed through unchanged from the framework open call.
            return AdaptedApplication.QlikViewOpen(fileAdapter.AdaptedFile, user, password, serial);
        }

        #endregion

    }
}
