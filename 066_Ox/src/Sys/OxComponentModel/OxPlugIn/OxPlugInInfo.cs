/*
 * Describes one plug-in: its command id from the base class, its actions, the services used to
 * build it, and an auto-load flag. NewInstancePlugIn asks service.FactoryPlugIn to build an
 * instance from this description. It then raises OnNewInstancePlugIn with an argument object that
 * handlers may not dispose. The instance is returned only after all handlers have run.
 * ExpliciteDispose releases the action list before the base class's own cleanup.
 */
using System;
using System.Diagnostics;
using Ox.Framework.Sys;
using Ox.Framework.Sys.Interfaces;
using Ox.Framework.Sys.PRISATROCollection.PRISATROGeneric;
using Ox.Framework.Sys.Utils;
using Ox.Sys.ModelException;
using Ox.Sys.OxSecurity;


namespace Ox.Sys.OxComponentModel.OxPlugIn
{
    [Serializable]
    [DebuggerDisplay("PlugInType= {PlugInType}; Text= {Text}; Id= {CommandId.Id}")]
    public class OxPlugInInfo : OxCommandIdInfo, IOxPlugInInfo, IOxEventPlugInInfo
    {
        #region Champs

        PRISATROList<IOxPlugInActionInfo> actions;
        IOxPlugInServices service;
        bool autoLoad;

        #endregion


        #region Evenement
        /// <summary>
        /// The handler list is excluded from serialization, so a deserialized copy starts with no
        /// subscribers.
        /// </summary>
        [field: NonSerialized]
        public event NewInstancePlugInHandler OnNewInstancePlugIn;

        void DoOnNewInstancePlugIn(IOxPlugIn plugIn)
        {
            if (OnNewInstancePlugIn == null) return;

            using (OxNewInstancePlugInArg args = new OxNewInstancePlugInArg(this, plugIn))
            {
                try
                {
                    // While handlers run, any raise of ExpliciteDisposed on args reaches LockArgs
                    // and throws. The handler is detached in finally, before the using block
                    // disposes args, so that disposal does not throw.
                    args.ExpliciteDisposed += LockArgs;
                    OnNewInstancePlugIn(this, args);
                }
                finally
                {
                    args.ExpliciteDisposed -= LockArgs;
                }
            }
        }

        void LockArgs(object sender, EventArgs e)
        {
            throw new UnauthorizedReleaseException(sender.GetType() + ". Dispose :" + this.Id.Id.ToString());
        }
        #endregion



        protected internal bool AutoLoadValue
        {
            get { return autoLoad; }
            set { autoLoad = value; }
        }

        #region Création
        #region Constructor
        /// <summary>
        /// The finally makes the base cleanup run even if releasing the actions throws.
        /// </summary>
        protected override void ExpliciteDispose()
        {
            try
            {
                ClassUtils.FreeAndNull(ref actions);
            }
            finally
            {
                base.ExpliciteDispose();
            }

        }

        [System.Security.Permissions.ReflectionPermission(System.Security.Permissions.SecurityAction.Assert, Flags = System.Security.Permissions.ReflectionPermissionFlag.MemberAccess)]
        protected OxPlugInInfo()
        {
        }

        [System.Security.Permissions.ReflectionPermission(System.Security.Permissions.SecurityAction.Assert, Flags = System.Security.Permissions.ReflectionPermissionFlag.MemberAccess)]
        public OxPlugInInfo(IOxCommandId uid, IOxPlugInActionInfo[] actions, IOxPlugInServices service, bool ignore)
            : base(uid, ignore)
        {
            // Only service is checked here; uid and ignore are handed to the base constructor
            // first.
            if (service == null)
                throw new OxArgumentNullException("service");
            this.actions = new PRISATROList<IOxPlugInActionInfo>(actions);
            this.service = service;
        }


        #endregion


        #endregion

        #region Properties
        public IOxPlugInActionInfo[] Actions
        {
            get { return actions.ToArray(); }
        }

        public IOxPlugInServices Service
        {
            get { return service; }
        }

        public virtual Type PlugInType
        {
            // Direct cast: if Id.MetaData holds anything other than a Type this throws
            // InvalidCastException, and a null MetaData yields null.
            get { return (Type)Id.MetaData; }
        }

        public bool AutoLoad
        {
            get { return autoLoad; }
        }
        #endregion

        virtual protected IOxPlugIn NewPlugIn()
        {
            return service.FactoryPlugIn.NewPlugIn(this);
        }

        [System.Security.Permissions.ReflectionPermission(System.Security.Permissions.SecurityAction.Assert, Flags = System.Security.Permissions.ReflectionPermissionFlag.MemberAccess)]
        public IOxPlugIn NewInstancePlugIn()
        {
            IOxPlugIn plugIn = NewPlugIn();
            // If a handler throws, the exception propagates and the created instance is not
            // returned to the caller.
            DoOnNewInstancePlugIn(plugIn);
            return plugIn;
        }
    }
}
