/*
 * Base plug-in component whose identity is its IOxPlugInInfo description. Initialization and
 * finalization are sealed templates: each runs the subclass's processor hook, then raises
 * OnInitialization or OnFinalisation, and the loader listens to the latter to drop the instance.
 * Hash, text, equality and ordering all defer to the description, and a Guid is also accepted for
 * comparison against the description's command id.
 */
using System;
using Ox.Framework.Sys.ComposantModel;
using Ox.Framework.Sys.Interfaces;
using Ox.Framework.Sys.PRISATROCollection;
using Ox.Framework.Sys.PRISATROCollection.PRISATROGeneric;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Framework.Sys.Utils;
using System.Security.Permissions;

namespace Ox.Sys.OxComponentModel.OxPlugIn
{
    [Serializable]
    public abstract class OxAbstractPlugIn : AbstractAppDomainComponent<IOxPlugInInfo, IOxPlugIn>, IOxPlugIn
    {
        #region Constructor

        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        protected OxAbstractPlugIn()
        {        
        }

        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        public OxAbstractPlugIn(IOxPlugInInfo uid) : base(uid)
        {
        }

        #endregion

        /// <summary>
        /// Clears the caller's reference before the base disposal runs. The base call sits in
        /// finally, so it happens regardless.
        /// </summary>
        protected override void DoExpliciteDispose(ref IOxPlugInInfo id)
        {
            try
            {
                id = null;
            }
            finally
            {
                base.DoExpliciteDispose(ref id);
            }
        }

        protected abstract void DoFinalizationProcessor(IOxIdentityAppDomain identity);
        protected abstract void DoInitializationProcessor(IOxIdentityAppDomain identity);

        /// <summary>
        /// The subclass hook completes before the event fires, so handlers see a plug-in whose
        /// processor work is done; finalization follows the same order.
        /// </summary>
        protected sealed override void DoInitialization(IOxIdentityAppDomain identity)
        {
            DoInitializationProcessor(identity);
            DoEvent(OnInitialization);
        }

        protected sealed override void DoFinalization(IOxIdentityAppDomain identity)
        {
            DoFinalizationProcessor(identity);
            DoEvent(OnFinalisation);
        }

        /// <summary>
        /// Guid is the one extra comparison type. Equality and ordering with a Guid use
        /// Info.CommandId.Id, so comparing a plug-in with its own command id yields equal.
        /// </summary>
        protected override bool ExtendSupportedType(object obj)
        {
            return obj.GetType() == typeof(Guid);
        }

        protected override bool ExtendEquals(object obj)
        {
            return Info.CommandId.Id.Equals(obj);
        }

        protected override int ExtendCompareTo(object obj)
        {
            return Info.CommandId.Id.CompareTo(obj);
        }

        protected sealed override int DoGetHashCode()
        {
            return Id.GetHashCode();
        }

        protected sealed override string DoToString()
        {
            return Id.ToString();
        }

        protected sealed override bool DoEquals(IOxPlugInInfo other)
        {
            return Id.Equals(other);
        }

        protected sealed override int DoCompareTo(IOxPlugInInfo other)
        {
            return Id.CompareTo(other);
        }

        /// <summary>
        /// Handlers are excluded from serialization, so a deserialized plug-in has none attached.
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

        public IOxPlugInInfo Info
        {
            get
            {
                return Id;
            }
        }

        public abstract IOxPlugInActionInfo[] Actions
        {
            get;
        }

        public abstract IOxPlugInProcessor Processor
        {
            get;
        }
    }
}
