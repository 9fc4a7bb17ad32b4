#region NameSpaces

using System;
using System.ComponentModel;
using System.Security;
using System.Security.Permissions;

using Ox.Framework.Sys.Utils;
using XException = Ox.Framework.Sys.XException;

using Ox.Framework.Sys;
using Ox.Framework.Sys.References;
using Ox.Framework.Sys.Converts;
using Ox.Framework.Sys.Security;
using Ox.Framework.Sys.Module;
using Ox.Framework.Sys.Module.Classes;
using Ox.Framework.Sys.Interfaces;
using Ox.Framework.Sys.Serializations;
using Ox.Framework.Sys.ItemClasse;
using Ox.Framework.Sys.PRISATROReflection;
using Ox.Framework.Sys.StructureTable;
using Ox.Framework.Sys.Utils.TypeSystem;
using Ox.Framework.Sys.Toolbox.Security.OxSecurity;
using Ox.Framework.Sys.Toolbox.Security.OxSecurity.OxIntellectualProperty;
using Ox.Framework.Sys.Toolbox.Security.OxCryptographic;
using Ox.Framework.Sys.Toolbox.Security.OxNetworkCredential;
using Ox.Framework.Sys.Toolbox.Binding;
using Ox.Framework.Sys.Toolbox.Collections;
using Ox.Framework.Sys.Toolbox.StructureTable;
using Ox.Framework.Drawing.Utils;
using Ox.Framework.Sys.Module.ModuleSecurity;
using Ox.Framework.Sys.Interfaces.Events;

using Ox.Sys.ModelException;
using Ox.Sys.JalsaLio.Handler;
using Ox.Sys.JalsaLio.Providers;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.JalsaLio.Helpers;
using Ox.Sys.JalsaLio;
using XMessageDefines = Ox.Sys.JalsaLio.Defines.ClassDefines;

using Ox.Sys.ModelException.ArgumentNull;
using Ox.Sys.ModelException.State;
using Ox.Sys.ModelException.Technical;
using Ox.Sys.OxComponentModel.OxPlugIn;
using System.Threading;

#endregion

namespace Ox.Sys.OxComponentModel
{
    /// <summary>
    /// Le seul AsyncOperationManager autorisé
    /// </summary>
    public abstract class OxAsyncOperationManager : OxObject, IOxAsyncOperationManager
    {
        #region Fields
        private bool _AutoInstall;

        private SynchronizationContext synchronizationContext;







        private bool _Uninstall;


        #endregion



        #region Constructor
        /// <summary>
        /// AllowInstallation is virtual and is read here before any derived constructor has run, so
        /// derived classes must return a constant.
        /// </summary>
        protected OxAsyncOperationManager(SynchronizationContext synchronizationContext)
        {
            if (AllowInstallation && synchronizationContext == null)
            {
                throw new OxArgumentNullException("synchronizationContext");
            }
            this.synchronizationContext = synchronizationContext;
            // ne doit pas y voir de nettoyage dans le dosmain
            AppDomain.CurrentDomain.DomainUnload += new EventHandler(CurrentDomain_DomainUnload);
        }


        void CurrentDomain_DomainUnload(object sender, EventArgs e)
        {
            Uninstall();
        }
        #endregion

        #region Override

        [ReflectionPermission(SecurityAction.Assert, MemberAccess = true)]
        protected override void ExpliciteDispose()
        {
            try
            {
                // The handler is unhooked first so that domain unload cannot call Uninstall again
                // on a disposed object.
                AppDomain.CurrentDomain.DomainUnload -= new EventHandler(CurrentDomain_DomainUnload);
                Uninstall();
                ClassUtils.FreeAndNull(ref synchronizationContext);
            }

            finally
            {
                base.ExpliciteDispose();
            }

        }
        #endregion

        #region Properties Membres


        protected abstract bool AllowInstallation
        {
            get;
        }
       
        public bool IsInstalled
        {
            get
            {
                // Matching is by context type, not by instance. Another context of the same type
                // counts as installed.
                return !AllowInstallation
                    || (
                    AsyncOperationManager.SynchronizationContext != null
                    && AsyncOperationManager.SynchronizationContext.GetType() == SynchronizationContext.GetType());
            }
        }

        public SynchronizationContext SynchronizationContext
        {
            get
            {
                if (AllowInstallation)
                {
                    return synchronizationContext;
                }

                return AsyncOperationManager.SynchronizationContext;
            }
        }

        /// <summary>
        /// Modification du SynchronizationContext automatique (un seul par AppDomain)
        /// Cela permet d'eliminer le type de SynchronizationContext de Windows
        /// afin de le remplacer par un type adapté à C# 
        /// </summary>
        public bool AutoInstall
        {
            get { return _AutoInstall; }
            [ReflectionPermission(SecurityAction.Assert, MemberAccess = true)]
            protected set
            {
                // Once uninstalled, AutoInstall is frozen. Only a direct call to Install clears
                // the flag.
                if (AllowInstallation)
                 {
                    // Impossible de revenir en arrière 1 fois  UNinstallé, 
                    //  car la nouvelle version plus cable
                    if( !_Uninstall )
                    {
                        _AutoInstall = value;
                    }
                }
            }
        }
        #endregion

        #region Public Functions Membres
        [ReflectionPermission(SecurityAction.Assert, MemberAccess = true)]
        public void Install()
        {
            if (!IsInstalled)
            {
                _Uninstall = false;
                // Setting the ambient context needs full trust, so the assert covers only these
                // two assignments and is reverted in finally.
                new PermissionSet(PermissionState.Unrestricted).Assert();
                try
                {
                    // Clearing first so that the new context always replaces whatever was there.
                    AsyncOperationManager.SynchronizationContext = null;
                    AsyncOperationManager.SynchronizationContext = synchronizationContext;
                }
                finally
                {
                    CodeAccessPermission.RevertAssert();
                }
            }
        }

        [ReflectionPermission(SecurityAction.Assert, MemberAccess = true)]
        public void Uninstall()
        {
            // il ni a pas de ExpliciteDispose   avec ce type de Objet afin de pouvoir proroger l'installation et decomposer l'environment en desordre
            //     0  (Une Object defini l'environment  )  , 1 un Autre flushe l'environnement , mais le premier à besion de l'environnement
            //   donc il ne faut pas proceder à un UnInit a l' inverse dans  le sens inverse de son equivalent d'initialisation
            // dans les 2 cas  utiliser Dispose prend le risque de devoit interdicr la reutilisation du programme surtout sans les Usings
            //   par ailleur Dibegin et  Endinit peuvent fonctionner en sens inverse , mais Sync ne le permet pas

            // le lock
            Type t = typeof(OxAsyncOperationManager);
            // The lock is on the type, so it serializes uninstalls across all instances in the
            // domain. Install does not take it.
            Monitor.Enter(t);
            try
            {
                // This makes Uninstall idempotent. The domain unload and Dispose may both call it.
                if (_Uninstall)
                    return;

                _Uninstall = true;
                if (IsInstalled)
                {
                    try
                    {
                        new PermissionSet(PermissionState.Unrestricted).Assert();
                        AsyncOperationManager.SynchronizationContext = null;
                    }
                    finally
                    {
                        CodeAccessPermission.RevertAssert();
                    }
                }
                // Turning auto install off stops the next CreateOperation from reinstalling.
                _AutoInstall = false;
            }
            finally
            {
                // le release
                Monitor.Exit(t);
            }


        }

        /// <summary>
        /// Detache la communication entre le Thread et les evenements
        /// GUI car les ProxyEvents de WinControl pour tansmettre le GUI aux evenements
        /// Pour eviter des rpoblemes d'access Cross-threads
        /// </summary>
        public AsyncOperation CreateOperation(object userSuppliedState)
        {
            // Each operation reinstalls the context when auto install is on. This covers another
            // component that replaced it in the meantime.
            if (AutoInstall)
            {
                Install();
            }
            else if( IsInstalled && _Uninstall )
            {
                Uninstall();
            }
                

            // This uses whatever ambient context is current after the steps above.
            return AsyncOperationManager.CreateOperation(userSuppliedState);
        }
        #endregion
    }
}
