/*
 * Base processor component identified by the plug-in that owns it. Its sealed initialization and
 * finalization run the subclass's processing hook and then raise the matching event, and
 * OxComponentPlugIn subscribes to OnFinalisation to drop its processor reference. Equality,
 * ordering, hash and text come from the owning plug-in, and Processing performs one action.
 */
using System;
using Ox.Sys.JalsaLio.Contracts;
using System.ComponentModel;
using Ox.Framework.Sys.Interfaces;
using Ox.Framework.Sys.PRISATROCollection;
using Ox.Framework.Sys.PRISATROCollection.PRISATROGeneric;
using Ox.Framework.Sys.Utils;
using System.Security.Permissions;

namespace Ox.Sys.OxComponentModel.OxPlugIn
{
    [Serializable]
    public abstract class OxAbstractPlugInProcessing : AbstractAppDomainComponent<IOxPlugIn, IOxPlugInProcessor>, IOxPlugInProcessor
    {
        #region Constructor

        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        protected OxAbstractPlugInProcessing()
        {        
        }

        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        protected OxAbstractPlugInProcessing(IOxPlugIn uid) : base(uid)
        {
        }

        #endregion

        protected abstract void DoFinalizationProcessing(IOxIdentityAppDomain identity);
        protected abstract void DoInitializationProcessing(IOxIdentityAppDomain identity);

        /// <summary>
        /// The subclass hook completes before OnInitialization fires, and finalization follows the
        /// same order.
        /// </summary>
        protected sealed override void DoInitialization(IOxIdentityAppDomain identity)
        {
            DoInitializationProcessing(identity);
            DoEvent(OnInitialization);
        }

        protected sealed override void DoFinalization(IOxIdentityAppDomain identity)
        {
            DoFinalizationProcessing(identity);
            DoEvent(OnFinalisation);
        }

        protected sealed override int DoGetHashCode()
        {
            return Id.GetHashCode();
        }

        protected sealed override string DoToString()
        {
            return Id.ToString();
        }

        protected sealed override bool DoEquals(IOxPlugIn other)
        {
            return Id.Equals(other);
        }

        protected sealed override int DoCompareTo(IOxPlugIn other)
        {
            return Id.CompareTo(other);
        }

        /// <summary>
        /// Not serialized, so handlers do not travel with a serialized processor.
        /// </summary>
        [field: NonSerialized]
        public event EventHandler OnInitialization;

        [field: NonSerialized]
        public event EventHandler OnFinalisation;

        private void DoEvent(EventHandler handler)
        {
            if (handler != null)
            {
                handler(this, EventArgs.Empty);
            }
        }

        public abstract IComponent Target
        {
            get;
        }

        public abstract IResult Processing(IOxPlugInActionInfo action);

    }
}
