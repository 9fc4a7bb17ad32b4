using System;
using System.Security.Principal;
using System.Reflection;
using System.Security.Permissions;

using Ox.Framework.Sys.Utils.Collections;
using Ox.Framework.Sys.Interfaces;
using Ox.Framework.Sys.PRISATRORemoting;
using Ox.Framework.Sys.Utils;
using Ox.Framework.Sys;

using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.ModelException;
using Ox.Sys.OxComponentModel;
using Ox.Sys.OxCorp;

namespace Ox.Sys.JalsaLio
{
	/// <summary>
	/// Defines the standard system implementation to retrieve
	/// and to register services (exported specific serializable types)
	/// </summary>
	/// <remarks>
	/// <para>
	/// System services are contained by the service provider <see cref="DefaultServiceProvider"/>.
	/// This service provider is specific to "<see cref="IOxAppDomainContext.AppDomainIdentity"/>".
	/// Only available types are :
	/// <para>
	/// <list type="number">
	/// <item>
	/// "AppDomainServiceAttribute" assigned to the type contract
	/// (e.g; OxPluginDomainAttribute) for extended model in the AppDomain,
	/// </item>
	/// <item>
	/// default contracts (e.g. IOxObjectMessageService)
	/// defined by KnownRemoteServerTypes for networking (marshall by ref).
	/// </item>
	/// </list>
	/// </para>
	/// InternalSystemService to access DefaultServiceProvider or default's context.
	/// <para>
	/// <list type="number">
	/// <item>
	/// (e.g. IOxSysServicesprovider) defined others type contracts,
	/// </item>
	/// <item>
	/// (e.g. IOxSysServiceContext) defined others roles sevices.
	/// </item>
	/// </list>
	/// </para>
	/// All kind of services have a specific class loading.
	/// </para>
	/// To ask services proxy :
	/// <para>
	/// <list type="number">
	/// <item>
	/// <see cref="GetService{TService}()"/> returns proxy in the same AppDomain,
	/// </item>
	/// <item>
	/// <see cref="GetProxyService{TService}()"/> returns proxy in different AppDomains.
	/// </item>
	/// </list>
	/// </para>
	/// To ask all available types contracts in <see cref="IOxAppDomainContext.AppDomainIdentity"/> :
	/// <para>
	/// - <see cref="GetFiltredInfosServiceComponent(Predicate{IOxInfosServiceComponent})"/>,
	/// </para>
	/// Are can access or remove services :
	/// <para>
	/// - <see cref="RemoveService(Type)"/>,
	/// </para>
	/// </remarks>
	/// <example>
	/// <para>
	/// In code assembly description :
	/// <code>C#
	/// [assembly: OxUsingService(typeof(IOxKnownAssemblyResolver))]
	/// </code>
	/// <code>VB.net
	/// &lt;Assembly: OxUsingService(GetType(IOxKnownAssemblyResolver))&gt;
	/// </code>
	/// </para>
	/// In code consume service :
	/// <code>
	/// IOxKnownAssemblyResolver
	///		l_KnownAssemblyResolver = (IOxKnownAssemblyResolver) services.GetService(typeof(IOxKnownAssemblyResolver));
	/// </code>
	/// In code register service :
	/// <code>
	/// IOxSysServicesprovider supr = (IOxSysServicesprovider)typeof(DefaultServiceProvider).GetProperty("Instance").GetValue(null, null);
	/// KnownAssemblyResolver kar = new KnownAssemblyResolver(supr);
	/// //Configuration of the KnownAssemblyResolver
	/// supr.RemoveService(typeof(IOxKnownAssemblyResolver));
	/// supr.AddService(typeof(IOxKnownAssemblyResolver),kar);
	/// </code>
	/// To register simply, you access to the component of class
	/// <code>
	/// IOxSysServicesprovider supr = (IOxSysServicesprovider)typeof(DefaultServiceProvider).GetProperty("Instance").GetValue(null, null);
	/// supr.RemoveService(typeof(IOxKnownAssemblyResolver));
	/// supr.AddService(typeof(IOxKnownAssemblyResolver),System.Activator.CreateInstance(typeof(KnownAssemblyResolver)));
	/// </code>
	/// Example of code extended "ModelExtended.cs" in the AppDomain "JalsaLio.DefaultDomainName" :
	/// <code>
	///	[assembly: AssemblyVersion("1.0.0.0")]
	///	[assembly: AssemblyDescription("Extended model")]
	///	[assembly: OxExtendModel(typeof(ModelExtended),"Ox.Sys.OxExtended")]
	/// </code>
	/// The class ModelExtended implemented PRISATROPublicClasseInitializer.
	/// In this class, you define Validator type property for services setting.
	/// <code>
	/// [PRISATROPublicClasseInitializerAttribute(typeOfOxValidator-->{Allows:CheckMutableRuleValidator}]
	///public class ModelExtended : PRISATROPublicClasseInitializer
	///{
	///	[NonSerialized]
	///	private readonly IServiceProvider _Services;
	///
	///	#region PRISATROPublicClasseInitializer Members
	///	public void InitOnDefaultServiceProvider()
	///	{
	///		_IOxControlerSysServicesprovider cspr = (_IOxControlerSysServicesprovider)typeof(DefaultServiceProvider)
	///			.GetProperty("ServicesProvider", BindingFlags.NonPublic | BindingFlags.Static)
	///			.GetValue(null, null);
	///
	///		object so = cspr.GetService(typeof(IOxKnownAssemblyResolver));
	/// </code>
	/// Best : For access on others AppDomains, you want to get services on other AppDomain ?
	/// <code>
	///		IOxAppDomainContext[] contexts = cspr.Contexts;
	///
	///		foreach (IOxAppDomainContext context in contexts)
	///		{
	///			if (context.AppDomainIdentity.FriendlyName.StartsWith("Wizard"))
	///			{
	///				_IOxControlerSysServicesprovider cspr2 = (_IOxControlerSysServicesprovider)
	///					typeof(DefaultServiceProvider)
	///					.GetProperty("ServicesProvider", BindingFlags.NonPublic | BindingFlags.Static)
	///					.GetValue(context, null);
	///
	///				object so1 = cspr2.GetService(typeof(IOxKnownAssemblyResolver));
	///
	///				IOxSysValidatorHook hook = (IOxSysValidatorHook)cspr.GetService(typeof(IOxSysValidatorHook));
	///
	///				try
	///				{
	///					if (hook != null)
	///					{
	///						if (!hook.IsValide(so1.GetType().TypeInitializer))
	///						{
	///							throw new OxMemberAccessException(so.GetType().FullName);
	///						}
	///					}
	///				}
	///				finally
	///				{
	///					if (so1 is IDisposable)
	///						((IDisposable)so1).Dispose();
	///				}
	///			}
	///		}
	/// </code>
	/// IOxSysValidatorHook defined CheckMutableRuleValidator
	/// contributor "typeof(PRISATROPublicClasseInitializerAttribute))).AttributeInstanceType==typeOfOxValidator"
	/// </para>
	/// </remarks>
	[Serializable]
	public sealed class DefaultServiceProvider : AbstractServiceProvider, IOxSetServiceProvider,
		Framework.Sys.Interfaces.IITCSyncClasse, _IOxHighTrustServiceProviderProxy, _IOxCahedServicesType
	{
		#region Variables
		/// <summary>
		/// Set in the constructor and cleared on dispose; members used after dispose meet null
		/// fields.
		/// </summary>
		private IOxControlerAddServices _ControlerServices;
		
		private IOxSysServiceContext context;

		/// <summary>
		/// Built first in the constructor, before the context, and handed out through the
		/// high-trust proxy accessor.
		/// </summary>
		private _IOxHighTrustServiceProvider _HighTrustServiceProvider;
		#endregion

		#region Specific functions AbstractServiceProvider
		/// <summary>
		/// The context is disposed before the controller, and base disposal runs in finally even if
		/// either throws.
		/// </summary>
		[ReflectionPermission(SecurityAction.Assert, MemberAccess = true)]
		protected override void ExpliciteDispose()
		{
			try
			{
				context.Dispose();
				context = null;
				_ControlerServices.Dispose();
				_ControlerServices = null;
			}
			finally
			{
				base.ExpliciteDispose();
			}
		}
		#endregion

		#region Constructor

		/// <summary>
		/// Always must constructor neuter <see cref="DefaultServiceProvider"/> instance
		/// </summary>
		/// <param name="appDomainIdentity">The identity appdomain</param>
		/// <param name="appDomainContext">The appdomain content parameters</param>
		[ReflectionPermission(SecurityAction.Assert, MemberAccess = true)]
		public DefaultServiceProvider(IOxIdentityAppDomain appDomainIdentity,
			IOxAppDomainContext appDomainContext)
		{
			// Order matters: the context wraps this provider and the identity, and the controller
			// reads services from the context, so each must exist before the next.
			_HighTrustServiceProvider = new _OxHighTrustServiceProvider(this);

			//Control of services extended from plugins or domains (_IOxSysContextAddServices)
			context = new _OxSysServiceContext(this, appDomainIdentity, appDomainContext);

			//Loading automatic services using the container of assembl (_IOxControlerSysServicesprovider)
			_ControlerServices = new _OxControlerAddServices(context);

			//Supported initialization (Inits) and core services (Contracts)
			object[] l_InitSources = _ControlerServices.GetServices(appDomainIdentity);

			// Init services are registered through SetService with the provider's own identity, so
			// they pass the same identity check as external callers.
			if (CollectionUtils.IsElementArray(l_InitSources))
			{
				foreach (object service in l_InitSources)
				{
					(this as IOxSetServiceProvider).SetService(service, context.AppDomainIdentity);
				}
			}

			// Add default system service : assembly Ox.Sys.JalsaLio
			IOxProxyServiceType[] infosServices = _ControlerServices.GetSysServices(appDomainIdentity);

			// System services arrive already wrapped as proxy service types and skip the identity
			// check.
			if (CollectionUtils.IsElementArray(infosServices))
			{
				foreach (IOxProxyServiceType infosService in infosServices)
				{
					AddServiceType(infosService);
				}
			}
		}
		#endregion

		#region Renovation of system services
		[ReflectionPermission(SecurityAction.Assert, MemberAccess = true)]
		public override object GetService(Type serviceType)
		{
			return DoGetService(serviceType);
		}

		public override object GetService(Type serviceType,
			IOxIdentityAppDomain identityAppDomain)
		{
			return DoGetService(serviceType, identityAppDomain);
		}

		/// <summary>
		/// Local registrations and removals need a non-null, non-proxy identity equal to this
		/// provider's domain; anything else throws, so a remote domain cannot change this registry.
		/// </summary>
		private void CheckedIdentity(Type typeOfService,
			IOxIdentityAppDomain identityAppDomain)
		{
			if (identityAppDomain == null)
			{
				throw new OxArgumentNullException("identityAppDomain");
			}
			if (identityAppDomain.IsProxy())
			{
				// F2_10_Secure_AppDomain
				throw new OxSecurityServiceTypeException("identityAppDomain is proxy");
			}
			if (!context.AppDomainIdentity.Equals(identityAppDomain))
			{
				// F2_10_Secure_AppDomain
				throw new OxSecurityServiceTypeException(
					"Unauthorized access : " +
						typeOfService.FullName + ", " +
						identityAppDomain.FriendlyName);
			}
		}

		/// <summary>
		/// Removes the instance of proxy <see cref="IOxProxyServiceType"/> of type category
		/// for the specified category identity using <see cref="IOxIdentityAppDomain"/>).
		/// </summary>
		/// <param name="typeOfService">Contract type service</param>
		/// <param name="identityAppDomain">Identity of the local appdomain</param>
		[ReflectionPermission(SecurityAction.Assert, MemberAccess = true)]
		void IOxSetServiceProvider.RemoveService(Type typeOfService,
			IOxIdentityAppDomain identityAppDomain)
		{
			CheckedIdentity(typeOfService, identityAppDomain);
			RemoveService(typeOfService);
		}

		/// <summary>
		/// Sets the specified instance of proxy <see cref="IOxProxyServiceType"/>
		/// in this provider for the same category identity with type (<see cref="AbstractServiceProvider.SetService{TService}(TService)"/>).
		/// </summary>
		/// <param name="service">Service instance</param>
		/// <param name="identityAppDomain">Identity of the local appdomain</param>
		[ReflectionPermission(SecurityAction.Assert, MemberAccess = true)]
		void IOxSetServiceProvider.SetService(object service,
			IOxIdentityAppDomain identityAppDomain)
		{
			// A null service throws NullReferenceException here before any identity check.
			CheckedIdentity(service.GetType(), identityAppDomain);
			AddServiceType(service, identityAppDomain);
		}

		/// <summary>
		/// Validate the proxy service provider
		/// </summary>
		/// <param name="serviceType">Service provider type contract</param>
		/// <param name="identityAppDomain">Identity to validate</param>
		/// <returns>False is invalid</returns>
		[ReflectionPermission(SecurityAction.Assert, MemberAccess = true)]
		protected override bool ValidateIdentity(IOxProxyServiceType serviceType,
			IOxIdentityAppDomain identityAppDomain)
		{
			// This is the opposite of CheckedIdentity: proxy access requires a proxy identity.
			// Cross-domain contracts are open to any domain; others must match this provider's
			// domain.
			if (!identityAppDomain.IsProxy())
			{
				// F2_10_Secure_AppDomain
				throw new OxSecurityServiceTypeException(
					"identityAppDomain is not proxy");
			}
			if (serviceType.Id.IsCrossDomain)
			{
				return true;
			}
			if(!context.AppDomainIdentity.Equals(identityAppDomain))
			{
				// F2_10_Secure_AppDomain
				throw new OxSecurityServiceTypeException(
					"Unauthorized access : " +
						serviceType.Id.TypeOfContract.FullName + ", " +
						identityAppDomain.FriendlyName);
			}
			return true;
		}
		#endregion

		#region System specific accesors functions for IITCSysServicesprovider
		/// <summary>
		/// Explicit implementations keep these members off the public surface; they are reached
		/// only through the interfaces.
		/// </summary>
		_IOxHighTrustServiceProvider _IOxHighTrustServiceProviderProxy.HighTrustServiceProvider
		{
			[ReflectionPermission(SecurityAction.Assert, MemberAccess = true)]
			get { return _HighTrustServiceProvider; }
		}

		[ReflectionPermission(SecurityAction.Assert, MemberAccess = true)]
		void _IOxCahedServicesType.AddProxyServiceType(IOxProxyServiceType proxyService)
		{
			AddServiceType(proxyService);
		}

		[ReflectionPermission(SecurityAction.Assert, MemberAccess = true)]
		void _IOxCahedServicesType.RemoveProxyServiceType(IOxProxyServiceType proxyService)
		{
			// Removal is by contract type, so it drops whichever entry holds that contract, not
			// necessarily this proxy instance.
			RemoveService(proxyService.Id.TypeOfContract);
		}

		[ReflectionPermission(SecurityAction.Assert, MemberAccess = true)]
		IOxProxyServiceType _IOxCahedServicesType.GetProxyServiceType(Type typeOfService)
		{
			return GetProxyServiceType(typeOfService);
		}

		[ReflectionPermission(SecurityAction.Assert, MemberAccess = true)]
		bool _IOxCahedServicesType.Contains(Type serviceType)
		{
			return Contains(serviceType);
		}
		#endregion
		#region SyncRoot

		object Framework.Sys.Interfaces.IITCSyncClasse.SyncRoot
		{
			get { return SyncRoot; }
		}
		bool Framework.Sys.Interfaces.IITCSyncClasse.IsSynchronized
		{
			get { return IsSynchronized; }
		}
		#endregion
	}
}
