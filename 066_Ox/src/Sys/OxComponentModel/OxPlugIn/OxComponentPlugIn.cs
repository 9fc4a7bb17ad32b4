/*
 * Concrete plug-in whose work is done by a processor built on demand from the description's
 * service factory. Construction requires a description with actions and, when AutoLoad is set,
 * creates the processor at once; otherwise the first read of Processor or call to Processing
 * creates it. The processor is initialized either when it is created after the plug-in or during
 * the plug-in's own initialization, and it is finalized with the plug-in.
 */
using System;
using Ox.Framework.Sys.Utils;
using System.Security.Permissions;

namespace Ox.Sys.OxComponentModel.OxPlugIn
{
    [Serializable]
    [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
    public sealed class OxComponentPlugIn : OxAbstractPlugIn, IOxComponentPlugIn
    {

        #region Constructor

        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        public OxComponentPlugIn(IOxPlugInInfo uid) : base(uid)
        {
            // The null test runs after the base constructor has already received uid.
            if (uid == null)
            {
                throw new Ox.Sys.ModelException.OxArgumentNullException("processor");
            }

            if (!CollectionUtils.IsElementArray(uid.Actions))
            {
                throw new Ox.Sys.ModelException.OxArgumentException("no actions");
            }


            if (uid.AutoLoad)
            {
                LoadProcessor();
            }
        }

        #region Processor

        /// <summary>
        /// Creates the processor at most once under SyncRoot. If the plug-in is already
        /// initialized, the new processor is initialized with its identity context at once,
        /// otherwise DoInitializationProcessor does it later. Its finalisation event clears the
        /// field, so a later access creates a fresh processor.
        /// </summary>
        private void LoadProcessor()
        {
            lock (SyncRoot)
            {
                if (processor != null)
                {
                    return;
                }

                processor = Id.Service.FactoryProcessor.NewPlugInProcessor(this);

                if (IsInitialization)
                {
                    processor.Initialization(IdentityContext);
                }

                processor.OnFinalisation += processor_OnFinalisation;
            }
        }

        private IOxPlugInProcessor processor;
        
        public sealed override IOxPlugInProcessor Processor
        {
            get
            {
                if (processor == null)
                {
                    LoadProcessor();
                }
                return processor;
            }
        }

        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        private void processor_OnFinalisation(object sender, EventArgs e)
        {
            processor = null;
        }

        #endregion

        #endregion

        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        protected override void DoFinalizationProcessor(IOxIdentityAppDomain identity)
        {
           
            // Does nothing when no processor was ever created.
            if (processor != null)
            {
                processor.Finalization(identity);
                processor = null;
            }
        }

        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        protected override void DoInitializationProcessor(IOxIdentityAppDomain identity)
        {
            // Only a processor that already exists is initialized here, such as one built in the
            // constructor because AutoLoad was set.
            if (processor != null)
            {
                processor.Initialization(identity);
            }
        }

        #region IOxPlugIn Membres


        public override IOxPlugInActionInfo[] Actions
        {
            get { return Id.Actions; }
        }

        /// <summary>
        /// Goes through Processor, so the first call creates the processor if needed.
        /// </summary>
        public Ox.Sys.JalsaLio.Contracts.IResult Processing(IOxPlugInActionInfo action)
        {
            return Processor.Processing(action);
        }


        #endregion

        public override Boolean IsSynchronized
        {
            get { return true; }
        }
    }
}
