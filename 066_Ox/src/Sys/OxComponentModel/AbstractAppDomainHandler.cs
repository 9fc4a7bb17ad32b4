/*
 * Base for app-domain handlers: the public Initialize and Finalize methods run the subclass's
 * DoInitialize and DoFinalize. Any exception from either is rethrown as an
 * OxOverrideMethodAppDomainHandlerException whose message is prefixed with the concrete type's
 * full name. The constructor calls the virtual OnCreateHandler hook.
 */
using System;
using Ox.Framework.Sys;
using Ox.Sys.Ressources;
using System.Security.Permissions;
using Ox.Sys.ModelException;
using System.Security;

namespace Ox.Sys.OxComponentModel
{
    [Serializable]
    public abstract class AbstractAppDomainHandler : OxObject , IOxAppDomainHandler
    {
        protected abstract void DoInitialize ( object sender );

        protected abstract void DoFinalize ( object sender );

        /// <summary> Call by constructor virtual method</summary>
        [ReflectionPermission(SecurityAction.Assert , Flags= ReflectionPermissionFlag.MemberAccess )]
        protected virtual void OnCreateHandler   ( )
        {
        
        }

        protected AbstractAppDomainHandler ( )  : base ( )
        {
           
            // This virtual call runs before a derived constructor's body, so an OnCreateHandler
            // override cannot rely on fields that the derived constructor sets.
            OnCreateHandler ( );
        }


       

        

        public void Initialize    ( object sender )
        {
            try
            {
                DoInitialize   ( sender );
            }
            catch ( Exception err )
            {
                // The wrapped exception keeps the original message text, but the inner exception
                // is the one chosen by OxErrorHelper.FindInnerException rather than err itself.
                throw new OxOverrideMethodAppDomainHandlerException ( GetType ( ).FullName  + ": "+err.Message, OxErrorHelper.FindInnerException ( err ) );
            }
        }


        #region public void Finalize(object)

        public void Finalize ( object sender )
        {
            try
            {
                DoFinalize ( sender );
            }
            catch ( Exception err )
            {
                throw new OxOverrideMethodAppDomainHandlerException ( GetType ( ).FullName  + ": "+err.Message, OxErrorHelper.FindInnerException ( err ) );
            }
        }
        #endregion
    }


   
}
