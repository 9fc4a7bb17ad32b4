/*
 * Defines the service and handler types for plugin registration and error logging.
 * _PluginsHostAddingService passes plugin registrations to the shared PluginServicesHost instance.
 * _UnRegisterRemoteServiceHandler removes the remote-registration service from the current
 * domain's provider at finalization. AbstractExceptionHandler hooks a context's OnError event at
 * initialization and saves errors through the log-error service found in its FindServiceMode.
 * _ProxyLogErrorAppDomainService forwards each Save overload to the Host-mode log-error service.
 */
using System;
using Ox.Framework.Sys;
using Ox.Sys.ModelException;
using Ox.Sys.OxComponentModel;
using System.Security.Permissions;

namespace Ox.Sys.OxComponentModel.SysServices
{
	/// <summary>
	/// Its attributes declare it a cross-domain service published under the
	/// IPluginsHostAddingService contract.
	/// </summary>
	[Serializable]
	[OxAppDomainService(CrossDomain=true)]
	[OxServiceComponent(TypeOfContractService=typeof(IPluginsHostAddingService))]
	[OxManageInstanceService]
	public  class   _PluginsHostAddingService : PRISATROMarshalByRefObject  , IPluginsHostAddingService
	{
		#region IPluginsHostAddingService Membres
		public void Add(string name, OxPlugIn.IPluginService serviceCrud)
		{
			// Every registration, from whatever caller, goes to the one
			// PluginServicesHost.Instance.
			OxPlugIn.PluginServicesHost.Instance.Add ( name, serviceCrud );
		}
		#endregion
	}


	[ReflectionPermission ( SecurityAction.Assert , Flags = ReflectionPermissionFlag.MemberAccess )]
	internal sealed class _UnRegisterRemoteServiceHandler : AbstractAppDomainHandler
	{
		public _UnRegisterRemoteServiceHandler ( ) : base ( )
        {
            
        }
		[ReflectionPermission(SecurityAction.Assert , Flags= ReflectionPermissionFlag.MemberAccess )]
        protected override void DoInitialize(object sender)
        {
            
        }

        [ReflectionPermission(SecurityAction.Assert , Flags= ReflectionPermissionFlag.MemberAccess )]
        protected override void DoFinalize(object sender)
        {
            IOxServiceProvider _serviceProvider = OxAppDomainManager.CurrentAppDomainContext.GetServiceProvider();
            
            // Removal needs a provider that holds the remote-registration type and also implements
            // IOxSetServiceProvider. A read-only provider is left untouched without error.
            if  (_serviceProvider != null)
            {
                if ( _serviceProvider.Contains ( _OxProxyRemoteRegistrationService.TypeOfRemoteRegisterService) )
                {
                    IOxSetServiceProvider _setServiceProvider = _serviceProvider as IOxSetServiceProvider;
                    if (_setServiceProvider != null )
                    {
                        // The removal is scoped to the current domain's identity.
                        _setServiceProvider.RemoveService ( typeof ( _IOxRemoteRegistrationService ), OxAppDomainManager.CurrentAppDomainContext.IdentityAppDomain );
                    }
               }
            }
        }
	}

	/// <summary>
	/// Base for error-logging handlers: subclasses supply only WrapException, and may override
	/// FindServiceMode and DoAfterSaveError.
	/// </summary>
	[Serializable]
	public abstract class AbstractExceptionHandler : AbstractAppDomainHandler
	{
		#region	protected abstract bool WrapException ( System.Exception error )
		
		[ReflectionPermission(SecurityAction.Assert , Flags= ReflectionPermissionFlag.MemberAccess )]
		protected abstract bool  WrapException		( System.Exception error );

		#endregion

		#region protected virtual OxFindService FindServiceMode { get; }

		/// <summary>
		/// Root by default. The helper still maps any mode to Current when running in the entry
		/// domain.
		/// </summary>
		protected virtual OxFindService FindServiceMode
		{
			[ReflectionPermission(SecurityAction.Assert , Flags= ReflectionPermissionFlag.MemberAccess )]
			get { return OxFindService.Root; }
		}

		#endregion
		#region	protected sealed override void DoInitialize ( object sender )
		
		[ReflectionPermission(SecurityAction.Assert , Flags= ReflectionPermissionFlag.MemberAccess )]
		protected sealed override void DoInitialize ( object sender )
		{
			// Only an IOxAppDomainContext sender gets the subscription; any other sender leaves
			// errors unlogged by this handler. DoFinalize is sealed and empty, so nothing here
			// unsubscribes.
			if ( sender is IOxAppDomainContext )
			{
				((IOxAppDomainContext)sender).OnError += new OxAppDomainErrorHandler(ExceptionHandler_OnError);
			}
		}

		
		[ReflectionPermission(SecurityAction.Assert , Flags= ReflectionPermissionFlag.MemberAccess )]
		protected ILogErrorAppDomainService GetService ( )
		{
			// The lookup uses the current app-domain context, not the sender that was subscribed
			// to.
			return OxAppDomainHelper.FindService <ILogErrorAppDomainService>  ( OxAppDomainManager.CurrentAppDomainContext, this.FindServiceMode );
		}


		[ReflectionPermission(SecurityAction.Assert , Flags= ReflectionPermissionFlag.MemberAccess )]
		protected virtual void DoAfterSaveError( object sender, IOxAppDomainErrorArgs args )
		{
			
		}


		/// <summary> Handle the error to see whether we can do anything about</summary>
		[ReflectionPermission(SecurityAction.Assert , Flags= ReflectionPermissionFlag.MemberAccess )]
		private void ExceptionHandler_OnError( object sender, IOxAppDomainErrorArgs args )
		{
			
			// Non-error notifications skip saving, but DoAfterSaveError still runs for them.
			if ( args.IsError )
			{

				ILogErrorAppDomainService _service = GetService ( );

				// With no log service found, the error is dropped silently and the after-save hook
				// still runs.
				if ( _service != null )
				{
					// When WrapException returns true, the error is first passed through
					// OxErrorHelper.WrapExceptionToSerialize; otherwise the original exception
					// object is saved.
					Exception _error = WrapException ( args.Result.Error ) ? OxErrorHelper.WrapExceptionToSerialize ( args.Result.Error , true ) : args.Result.Error;

					// The terminating flag from the arguments is carried into the
					// UnhandledExceptionEventArgs.
					_service.Save ( OxAppDomainManager.CurrentAppDomainContext.IdentityAppDomain, new UnhandledExceptionEventArgs ( _error, args.IsTerminating ) );
				}
			}

			DoAfterSaveError ( sender, args );
		}
		#endregion

		#region	protected sealed override void DoFinalize( object sender )
		
		[ReflectionPermission(SecurityAction.Assert , Flags= ReflectionPermissionFlag.MemberAccess )]
		protected sealed override void DoFinalize( object sender )
		{
		}
		#endregion	

		protected AbstractExceptionHandler ( ) : base ( )
		{
		
		}

	}

    /// <summary>
    /// Declared as a domain-local internal system service under the IProxyLogErrorAppDomainService
    /// contract, created by the installer for the entry domain.
    /// </summary>
    [Serializable]
	[OxAppDomainService(CrossDomain = false)]
	[OxServiceComponent(TypeOfContractService = typeof(IProxyLogErrorAppDomainService))]
	[OxManageInstanceService]
	[OxInternalSystemService]
	internal sealed class _ProxyLogErrorAppDomainService : OxObject,  IProxyLogErrorAppDomainService 
	{
		/// <summary>
		/// Supplies the app-domain context that each Save uses to find the target service.
		/// </summary>
		private readonly IOxSysServiceContext context;

		

		public _ProxyLogErrorAppDomainService( IOxSysServiceContext context )
		{
			this.context = context;
		}
        #region IProxyLogErrorAppDomainService Membres

		public void Save ( IOxIdentityAppDomain identity, IOxAppDomainErrorArgs args )
		{
			// The target service is looked up again on every call, with nothing cached. In the
			// entry domain, Host resolves to Current, so the entry domain's own log service
			// receives the call. A missing service drops the entry silently.
			ILogErrorAppDomainService _service = OxAppDomainHelper.FindService <ILogErrorAppDomainService>  ( context.AppDomainContext, OxFindService.Host);

			if ( _service != null )
			{
				_service.Save ( identity, args );
			}
			
		}

		public void Save ( IOxIdentityAppDomain identity, System.UnhandledExceptionEventArgs e  )
		{
			ILogErrorAppDomainService _service = OxAppDomainHelper.FindService <ILogErrorAppDomainService>  ( context.AppDomainContext, OxFindService.Host);

			if ( _service != null )
			{
				_service.Save ( identity, e );
			}
		}

		public void Save ( IOxIdentityAppDomain identity, string log )
		{
			ILogErrorAppDomainService _service = OxAppDomainHelper.FindService <ILogErrorAppDomainService>  ( context.AppDomainContext, OxFindService.Host);

			if ( _service != null )
			{
				_service.Save ( identity, log );
			}
		}
		#endregion
	}
}
