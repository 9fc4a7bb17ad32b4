using System;
using SolraDex.AlyCE.Common.Diagnostics;
using SolraDex.AlyCE.Shared.Diagnostics;

namespace SolraDex.AlyCE.Common.Configuration
{
    /// <summary>
    /// Base of the session's application configurations: each has a fixed id, is initialised
    /// when it is added to the session and disposed with it.
    /// </summary>
    public abstract class AppConfigInfo : IAppConfigInfo
    {
        /// <summary>
        /// Static, so nested helper classes of the configurations log through it too.
        /// </summary>
        protected static readonly ILogManager Logger = CommonLogManager.FrameworkInstance;

        private bool _disposed;

        public abstract string ConfigInfoId { get; }

        public abstract void Init();

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        protected virtual void Dispose(bool disposing)
        {
            if (_disposed) return;
            if (disposing) DisposeManagedResources();
            _disposed = true;
        }

        protected virtual void DisposeManagedResources()
        {
        }

        public override string ToString()
        {
            return ConfigInfoId;
        }
    }
}
