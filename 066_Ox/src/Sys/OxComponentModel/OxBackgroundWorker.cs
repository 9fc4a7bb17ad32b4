/*
 * A background worker that creates its async operations through OxAppDomainManager's async
 * operation manager when one is set, and otherwise through the base worker's own creation. It
 * exposes its progress, cancellation and join members through the IITCBackgroundWorker interface.
 */
using System;
using System.ComponentModel;
using System.Security.Permissions;
using Ox.Framework.Sys.Interfaces;
using Ox.Framework.Sys.ComposantModel;
using Ox.Framework.Sys.RegisterClasse.Classes;

namespace Ox.Sys.OxComponentModel
{
    [Serializable]
    [ToolboxItem(false)]
    public class OxBackgroundWorker :
        PRISATROBackgroundWorker, IOxBackgroundWorker
    {
        /// <summary>
        /// Because this override is sealed, derived workers cannot change which path creates the
        /// operation; when no manager is set, the base implementation is used.
        /// </summary>
        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        protected sealed override AsyncOperation NewAsyncOperation(object userSuppliedState)
        {
            if (OxAppDomainManager.OxAsyncOperationManager != null)
            {
                return OxAppDomainManager.OxAsyncOperationManager.CreateOperation(userSuppliedState);
            }
            return base.NewAsyncOperation(userSuppliedState);
        }

        #region IITCAbstractBackGroundWorker Members
        /// <summary>
        /// Each explicit implementation forwards to the worker's own member of the same name, so
        /// the interface view and the class view behave identically.
        /// </summary>
        bool Ox.Framework.Sys.ComposantModel.IITCBackgroundWorker.CancellationPending
        {
            get { return CancellationPending; }
        }

        void Ox.Framework.Sys.ComposantModel.IITCBackgroundWorker.ReportProgress(int percentProgress)
        {
            ReportProgress(percentProgress);
        }

        void Ox.Framework.Sys.ComposantModel.IITCBackgroundWorker.ReportProgress(int percentProgress, object userState)
        {
            ReportProgress(percentProgress, userState);
        }

        bool Ox.Framework.Sys.ComposantModel.IITCBackgroundWorker.Join(int millisecondsTimeOut)
        {
            return Join(millisecondsTimeOut);
        }

        void Ox.Framework.Sys.ComposantModel.IITCBackgroundWorker.Join()
        {
            Join();
        }
        #endregion
    }
}
