// Written from the callers in this part (the original file is missing): the bases of the
// objects that are used across application domains by reference.
using System;
using System.ComponentModel;
using Ox.Framework.Sys;
using Ox.Framework.Sys.Interfaces;

namespace Ox.Sys
{
    /// <summary>
    /// An object used by reference across domains, with no lease expiry. It is released by
    /// DoDispose, which the derived class exposes as it wants.
    /// </summary>
    [Serializable]
    public abstract class PRISATROHideDiposeMashalByRef : MarshalByRefObject
    {
        [NonSerialized]
        private bool disposing;

        [Browsable(false)]
        public bool PRISATRODisposing
        {
            get { return disposing; }
        }

        /// <summary>Releases the object once; later calls do nothing.</summary>
        protected void DoDispose()
        {
            if (disposing)
                return;
            try
            {
                ExpliciteDispose();
                OnDisposed();
            }
            finally
            {
                disposing = true;
                GC.SuppressFinalize(this);
            }
        }

        protected virtual void ExpliciteDispose()
        {
        }

        internal virtual void OnDisposed()
        {
        }

        public override object InitializeLifetimeService()
        {
            return null;
        }
    }

    /// <summary>A framework object used by reference across domains.</summary>
    [Serializable]
    public abstract class PRISATROMarshalByRefObject : PRISATROHideDiposeMashalByRef, IITCMarshalByRefObject
    {
        [field: NonSerialized]
        public event EventHandler Disposed;

        [field: NonSerialized]
        public event EventHandler ExpliciteDisposed;

        [Browsable(false)]
        public PRISATRODestroyType DestroyType
        {
            get { return PRISATRODestroyType.dt_Dispose; }
        }

        public void Dispose()
        {
            DoDispose();
        }

        internal override void OnDisposed()
        {
            EventHandler handler = ExpliciteDisposed;
            if (handler != null)
                handler(this, EventArgs.Empty);
            handler = Disposed;
            if (handler != null)
                handler(this, EventArgs.Empty);
        }
    }
}
