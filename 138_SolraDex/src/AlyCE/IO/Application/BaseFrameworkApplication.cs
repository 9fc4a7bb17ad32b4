/*
 * Wraps a framework application object of type T behind IFrameworkApplication and forwards each
 * property and open call to the instance given at construction. An IFile crosses the boundary by
 * casting it to FileAdapter and passing its AdaptedFile. FileToOpen is read back as a new
 * FileAdapter around the framework file. Subclasses reach the wrapped object through
 * AdaptedApplication to add their own calls, and Dispose releases it.
 */
namespace SolraDex.AlyCE.IO.Application
{
    using System;
    using FWBO_RESOURCE;
    using Shared.IO;

    internal class BaseFrameworkApplication<T> : IFrameworkApplication where T : CLSFW_MANAGEDAPPLICATION
    {
        /// <summary>
        /// Owned by this wrapper: it is set once in the constructor and disposed with it.
        /// </summary>
        private T _application;
        /// <summary>
        /// Lets Dispose(bool) release the wrapped application only once, even if Dispose is called
        /// again.
        /// </summary>
        private bool disposed;

        public BaseFrameworkApplication(T application)
        {
            if (application == null)
            {
                throw new ArgumentNullException("application");
            }
            this._application = application;
        }

        protected T AdaptedApplication
        {
            get
            {
                return this._application;
            }
        }

        public virtual string AdditionalParameters
        {
            get
            {
                return _application.AdditionalParameters;
            }
            set
            {
                _application.AdditionalParameters = value;
            }
        }

        public virtual IFile FileToOpen
        {
            get
            {
                // Each read builds a fresh adapter, so two reads give distinct IFile objects
                // around the same framework file.
                return new FileAdapter(this._application.FileToOpen);
            }
            set
            {
                // Null clears the file on the wrapped application and skips the cast below.
                if (value == null)
                {
                    this._application.FileToOpen = null;
                }
                else
                {
                    // Only FileAdapter instances are accepted; any other IFile implementation
                    // throws InvalidCastException here.
                    FileAdapter adapter = (FileAdapter) value;
                    this._application.FileToOpen = adapter.AdaptedFile;
                }
            }

        }

        public virtual bool SyncExecute
        {
            get
            {
                return this._application.SyncExecute;
            }
            set
            {
                this._application.SyncExecute = value;
            }
        }


        public bool IsInstalled
        {
            get { return _application.IsInstalled; }
        }

        public virtual void Open(bool synchronous = false)
        {
            _application.Open(synchronous);
        }

        public virtual void Open(string applicationPath, bool synchronous = false)
        {
             this._application.Open(applicationPath, synchronous);
        }

        public virtual void OpenWithFile(string applicationPath, IFile file, bool synchronous = false)
        {
            if (file == null)
            {
                throw new ArgumentNullException("file");
            }
            FileAdapter fileAdapter = (FileAdapter)file;
            this._application.OpenWithFile(fileAdapter.AdaptedFile, synchronous);
        }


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
            // Set even when disposing is false, so a later Dispose(true) no longer disposes the
            // wrapped application.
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
