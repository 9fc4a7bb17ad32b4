/*
 * Runs the actions of a plug-in through a processor that is created on first use and dropped when
 * finalized. Processor builds it from the service's factory under SyncRoot and initializes it at
 * once if the plug-in is already initialized. It also listens for the processor's finalisation, so
 * the field is cleared and the next access creates a fresh one. The initialization and
 * finalization overrides act only on a processor that already exists, and Processing always goes
 * through Processor.
 */
using Ox.Framework.Sys.Utils;
using Ox.Sys.ModelException;
using Ox.Sys.JalsaLio.Contracts;

namespace Ox.Sys.OxComponentModel.OxPlugIn
{
	
    [System.Serializable]
    internal sealed class OxMessagePlugIn : OxAbstractPlugIn
    {
        /// <summary>
        /// Null until the first access of Processor, and null again after finalization.
        /// </summary>
        private IOxPlugInProcessor processor;

        [System.Security.Permissions.ReflectionPermissionAttribute(System.Security.Permissions.SecurityAction.Assert, Flags = System.Security.Permissions.ReflectionPermissionFlag.MemberAccess)]
        protected override void DoFinalizationProcessor(IOxIdentityAppDomain identity)
        {
            if (processor != null)
            {
                processor.Finalization(identity);
                // Dropping the reference lets the next Processor access build a new processor.
                processor = null;
            }
        }

        [System.Security.Permissions.ReflectionPermissionAttribute(System.Security.Permissions.SecurityAction.Assert, Flags = System.Security.Permissions.ReflectionPermissionFlag.MemberAccess)]
        protected override void DoInitializationProcessor(IOxIdentityAppDomain identity)
        {
            // No processor is created here; one created later is initialized by Processor instead.
            if (processor != null)
            {
                processor.Initialization(identity);
            }
        }

        [System.Security.Permissions.ReflectionPermissionAttribute(System.Security.Permissions.SecurityAction.Assert, Flags = System.Security.Permissions.ReflectionPermissionFlag.MemberAccess)]
        public OxMessagePlugIn(IOxPlugInInfo uid)
            : base(uid)
        {
            if (uid == null)
            {
                throw new OxArgumentNullException("processor");
            }
            // A plug-in without any actions is rejected at construction.
            if (!uid.Actions.IsElementArray())
            {
                throw new OxArgumentException("no actions");
            }
        }

        public sealed override IOxPlugInProcessor Processor
        {
            get
            {
                // The check is repeated inside the lock, so only one of two threads that both see
                // null creates a processor.
                if (processor == null)
                {
                    System.Threading.Monitor.Enter(SyncRoot);
                    try
                    {
                        if (processor == null)
                        {
                            processor = Id.Service.FactoryProcessor.NewPlugInProcessor(this);
                            // Catches up a processor that is created after the plug-in was already
                            // initialized.
                            if (IsInitialization)
                            {
                                processor.Initialization(IdentityContext);
                            }
                            processor.OnFinalisation += processor_OnFinalisation;
                        }
                    }
                    finally
                    {
                        System.Threading.Monitor.Exit(SyncRoot);
                    }
                }
                return processor;
            }
        }

        [System.Security.Permissions.ReflectionPermissionAttribute(System.Security.Permissions.SecurityAction.Assert, Flags = System.Security.Permissions.ReflectionPermissionFlag.MemberAccess)]
        void processor_OnFinalisation( object sender, System.EventArgs e )
        {
            // Clearing the field makes the next Processor access create and initialize a new
            // processor.
            processor = null;
        }

        public override IOxPlugInActionInfo[] Actions
        {
            get { return Id.Actions; }
        }

        /// <summary>
        /// May create the processor as a side effect of the first call.
        /// </summary>
        public IResult Processing(IOxPlugInActionInfo action)
        {
            return Processor.Processing(action);
        }

        public override bool IsSynchronized
        {
            get
            {
                return true;
            }
        }
    }
}
