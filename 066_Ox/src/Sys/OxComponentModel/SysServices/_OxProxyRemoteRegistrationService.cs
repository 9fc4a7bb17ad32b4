/*
 * Registration service that, besides the local registration done by its base, forwards each
 * registration and removal to the _IOxRemoteRegistrationService found from the entry domain. It
 * also keeps a copy of each forwarded proxy keyed by contract type. Forwarding is decided once,
 * when the base constructor calls CheckAndInitContextService; without an entry service, the table
 * stays null and the hooks do nothing. Disposal unregisters and disposes the remembered proxies
 * before the base disposal runs.
 */
using System;
using System.Collections;
using System.Runtime.Remoting;
using Ox.Framework.Sys.Utils;

namespace Ox.Sys.OxComponentModel.SysServices
{
	[OxAppDomainService(CrossDomain=false)]
	[OxServiceComponent(TypeOfContractService = typeof(Ox.Sys.OxComponentModel.SysServices._IOxRemoteRegistrationService))]
	[OxManageInstanceService]
	[OxInternalSystemService]
	internal sealed class _OxProxyRemoteRegistrationService : _OxRemoteRegistrationService
		                                                              , IOxSysServiceProxy<_OxRemoteRegistrationService ,IOxRemoteRegistrationService >
		                                                              , _IOxSysServiceProxy

	{
		private _IOxRemoteRegistrationService remoteRegistrationService;
		private bool registrationServiceActif;
		private Hashtable _RemoteServices;

		/// <summary>
		/// Reads a static field declared further down; static initializers have run before the
		/// first access, so the value is never null.
		/// </summary>
		public static Type TypeOfRemoteRegisterService{get{return typeOfRemoteRegisterService;}}

		#region Surcharge IDispose
		[System.Security.Permissions.ReflectionPermissionAttribute(System.Security.Permissions.SecurityAction.Assert, Flags = System.Security.Permissions.ReflectionPermissionFlag.MemberAccess)]
		protected override void ExpliciteDispose()
		{
			try
			{
				// Skipped when no entry service was found, since _RemoteServices is null in that
				// case.
				if  ( registrationServiceActif ) 
				{
					// Holding the synchronized table's SyncRoot also blocks its writes, which lock
					// the same object, so DoSetService and DoRemoveService on other threads wait
					// for disposal.
					object syncRoot = _RemoteServices.SyncRoot;
					System.Threading.Monitor.Enter( syncRoot );
					try
					{
						// Iterating a copy of the keys keeps the loop valid if the table changes
						// while proxies are being unregistered.
						object[] keyToRemove = CollectionUtils.CopyToArray<object>(_RemoteServices.Keys);
						// A RemotingException ends the loop; entries not yet reached are neither
						// unregistered nor disposed, and the table is cleared regardless.
						try
						{
							foreach ( object type in keyToRemove )
							{
								IOxProxyServiceType proxyTypeService = (IOxProxyServiceType) _RemoteServices[type];
								remoteRegistrationService.UnRegistryProxyServiceType( proxyTypeService );
								proxyTypeService.Dispose();
							}
						}
						catch ( RemotingException)
						{
						}
						remoteRegistrationService = null;
						_RemoteServices.Clear();
						_RemoteServices = null;
					}
					finally 
					{
						System.Threading.Monitor.Exit( syncRoot );
					}
				}
			}
			finally
			{
				// Runs even when unregistering throws something other than RemotingException.
				base.ExpliciteDispose ();
			}
		}

		#endregion

		#region Surcharge _OxRemoteRegistrationService

        [System.Security.Permissions.ReflectionPermissionAttribute(System.Security.Permissions.SecurityAction.Assert, Flags = System.Security.Permissions.ReflectionPermissionFlag.MemberAccess)]
        protected override void CheckAndInitContextService(IOxSysServiceContext context)
        {
            // Called from the base constructor, so these fields are set before
            // AutoInstallRemoteService registers anything; this class's constructor body is empty,
            // so nothing overwrites them.
            remoteRegistrationService = OxAppDomainHelper.FindService<_IOxRemoteRegistrationService>(context.AppDomainIdentity, OxFindService.FromEntry);
            // When false, DoSetService and DoRemoveService do nothing and only the local provider
            // is updated.
            registrationServiceActif = (remoteRegistrationService != null);
            if (registrationServiceActif)
            {
                _RemoteServices = Hashtable.Synchronized( new Hashtable ());
            }
        }

		#endregion	

		#region Constructeurs

		[System.Security.Permissions.ReflectionPermissionAttribute(System.Security.Permissions.SecurityAction.Assert, Flags = System.Security.Permissions.ReflectionPermissionFlag.MemberAccess)]
		internal _OxProxyRemoteRegistrationService( IOxSysServiceContext context )
            : base(context)
        {
        }
		#endregion

		#region Registation sur le service principal

		[System.Security.Permissions.ReflectionPermissionAttribute(System.Security.Permissions.SecurityAction.Assert, Flags = System.Security.Permissions.ReflectionPermissionFlag.MemberAccess)]
		protected override void DoRemoveService(IOxProxyServiceType proxyTypeService)
		{
			if (registrationServiceActif)
			{
				remoteRegistrationService.UnRegistryProxyServiceType( proxyTypeService );
				_RemoteServices.Remove( proxyTypeService.Id.TypeOfContract );
			}
		}

		[System.Security.Permissions.ReflectionPermissionAttribute(System.Security.Permissions.SecurityAction.Assert, Flags = System.Security.Permissions.ReflectionPermissionFlag.MemberAccess)]
		protected override void DoSetService(IOxProxyServiceType proxyTypeService)
		{
			if ( registrationServiceActif )
			{
				remoteRegistrationService.RegistryProxyServiceType( proxyTypeService );
				// Stores a copy under the contract type, replacing any earlier proxy for the same
				// contract; disposal later unregisters and disposes this copy.
				_RemoteServices[proxyTypeService.Id.TypeOfContract] = proxyTypeService.Copy();
			}
		}

		[System.Security.Permissions.ReflectionPermissionAttribute(System.Security.Permissions.SecurityAction.Assert, Flags = System.Security.Permissions.ReflectionPermissionFlag.MemberAccess)]
		protected override bool DoContains(Type typeofService)
		{
			// Always true, so Contains depends only on the high-trust provider.
			return true;
		}
		#endregion

		#region Attribut
		private static readonly Type typeOfRemoteRegisterService = typeof(Ox.Sys.OxComponentModel.SysServices._IOxRemoteRegistrationService);
		#endregion

	}
}
