/*
 * Adapts a CLSFW_APPLICATION to IFrameworkApplication and forwards path-based opening, the file to
 * open, extra parameters and the synchronous flag to the wrapped object. This class owns that
 * object and disposes it. IFile values are unwrapped by casting to FileAdapter, so only adapters
 * from this layer can be passed in. The parameterless open and the install check throw
 * NotImplementedException.
 */
namespace SolraDex.AlyCE.IO.Application
{
    using System;
    using FWBO_RESOURCE;
    using Shared.IO;

    internal class FrameworkApplication: Application.IFrameworkApplication
    {
        private CLSFW_APPLICATION _application;
        private bool disposed;

        /// <summary>
        /// The default instance wraps a newly created CLSFW_APPLICATION.
        /// </summary>
        public FrameworkApplication()
            : this(new CLSFW_APPLICATION())
        { }

        /// <summary>
        /// Accepts subclasses of CLSFW_APPLICATION, which is how FrameworkApplicationServer
        /// supplies its own object. A null argument is replaced by a new CLSFW_APPLICATION instead
        /// of throwing.
        /// </summary>
        public FrameworkApplication(FWBO_RESOURCE.CLSFW_APPLICATION application)
        {
            if (application == null)
            {
                application = new CLSFW_APPLICATION();
            }
            this._application = application;
        }

        #region Public

        public IFile FileToOpen
        {
            get
            {
                return new FileAdapter(this._application.FileToOpen);
            }

            set
            {
                // Null clears the framework file directly, so only non-null values go through the
                // cast.
                if (value == null)
                {
                    this._application.FileToOpen = null;
                }
                else
                {
                    // Any IFile that is not a FileAdapter throws InvalidCastException here.
                    FileAdapter adapter = (FileAdapter)value;
                    this._application.FileToOpen = adapter.AdaptedFile;
                }
            }

        }

        public void Open(string applicationPath, bool synchronous = false)
        {
            this._application.Open(applicationPath, synchronous);
        }

        public void OpenWithFile(string applicationPath, IFile file, bool synchronous = false)
        {
            if (file == null)
            {
                throw new ArgumentNullException("file");
            }
            FileAdapter fileAdapter = (FileAdapter)file;
            // The application path is passed along with the unwrapped framework file.
            this._application.OpenWithFile(applicationPath, fileAdapter.AdaptedFile, synchronous);
        }

        public string AdditionalParameters
        {
            get { return _application.AdditionalParameters; }
            set { _application.AdditionalParameters = value; }
        }

        public bool SyncExecute
        {
            get { return _application.SyncExecute; }
            set { _application.SyncExecute = value; }
        }

        public bool IsInstalled
        {
            get
            {
                throw new NotImplementedException("Not supported");
            }
        }

        public void Open(bool synchronous = false)
        {
            throw new NotImplementedException("Not supported");
        }
        #endregion

        #region Dispose

        protected virtual void Dispose(bool disposing)
        {
            if (!disposed)
            {
                if (disposing)
                {
                    _application.Dispose();
                }
            }
            // Marked disposed whatever the disposing flag, so the wrapped application is released
            // at most once.
            disposed = true;
        }

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }
        #endregion
    }
}
