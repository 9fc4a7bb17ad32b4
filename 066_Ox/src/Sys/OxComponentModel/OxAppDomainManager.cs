/*
 * Holds the static state for one AppDomain: the registered context, the async operation manager,
 * the assembly-dependency controller, and the identity of the current domain, which is built on
 * first use. That identity is assembled from three AppDomain data slots, keyed by the string
 * constants below: the entry assembly name, the plug-in flag and the owner identity.
 * SetAppDomainContext must run once before the controller and the default async manager exist, and
 * a second call throws. Writes are serialized by locking on the type.
 */
using System;
using System.Reflection;
using System.Security;
using System.Security.Permissions;
using System.Security.Policy;
using Ox.Framework.Sys;
using Ox.Framework.Sys.Interfaces;
using Ox.Framework.Sys.Utils;
using Ox.Sys.ModelException;

namespace Ox.Sys.OxComponentModel
{
	public static class OxAppDomainManager
	{
		public static IOxControlerAssembliesDependent ControlerAssembliesDependent
		{
			get
			{
				return OxAppDomainManager._ControlerAssembliesDependent;
			}
		}

		[ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
		private static AssemblyName GetEntryAssemblyName()
		{
			// Returns null when AssemblyUtils finds no entry assembly.
			Assembly assembly = AssemblyUtils.GetEntryAssembly();
			AssemblyName entryAssembly = null;
			if (assembly != null)
			{
				entryAssembly = assembly.GetName();
			}
			return entryAssembly;
		}

		internal static string IdentityRemoteMessage_IsPlugIn
		{
			[ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
			get
			{
				return OxAppDomainManager.cst_IdentityRemoteMessage_IsPlugIn;
			}
		}

		internal static string IdentityRemoteMessage_EntryAssembly
		{
			[ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
			get
			{
				return OxAppDomainManager.cst_IdentityRemoteMessage_EntryAssembly;
			}
		}

		internal static string IdentityRemoteMessage_OwnerAppDomain
		{
			[ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
			get
			{
				return OxAppDomainManager.cst_IdentityRemoteMessage_OwnerAppDomain;
			}
		}


		[ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
		static private AssemblyName GetEntryAssembly()
		{
			// A value stored in the domain's slot takes precedence. If the slot is empty or holds
			// something other than an AssemblyName, the entry assembly's name is used instead.
			AssemblyName entryAssembly = System.AppDomain.CurrentDomain.GetData(OxAppDomainManager.IdentityRemoteMessage_EntryAssembly) as AssemblyName;
			if (entryAssembly == null)
			{
				entryAssembly = OxAppDomainManager.GetEntryAssemblyName();
			}
			return entryAssembly;
		}

		[ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
		static private bool GetIsPlugIn()
		{
			object isPlugIn = System.AppDomain.CurrentDomain.GetData(OxAppDomainManager.IdentityRemoteMessage_IsPlugIn);
			// An empty slot means the domain is not a plug-in. A value that is present must be a
			// boxed bool, or the cast throws.
			return ((isPlugIn != null) && ((bool)isPlugIn));
		}

		[ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
		static private _IOxIdentityAppDomain GetIdentityOwnerAppDomain()
		{
			// Returns null when the slot is unset. A value of another type makes the cast throw.
			return (_IOxIdentityAppDomain)System.AppDomain.CurrentDomain.GetData(OxAppDomainManager.IdentityRemoteMessage_OwnerAppDomain);
		}

		[ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
		internal static _IOxIdentityAppDomain NewIdentityAppDomain(System.AppDomain appDomain, AssemblyName entryAssembly, bool isPlugIn, _IOxIdentityAppDomain ownerIdentity)
		{
			return new OxIdentityAppDomain(appDomain, entryAssembly, isPlugIn, ownerIdentity);
		}

		/// <summary>
		/// Slot names read through AppDomain.GetData. A value is found only if it was stored in the
		/// domain under exactly the same string.
		/// </summary>
		private const string cst_IdentityRemoteMessage_EntryAssembly = "{B0AEC896-F244-40F6-BBAE-80BA1953AEDD}";
		private const string cst_IdentityRemoteMessage_IsPlugIn = "{1F470639-01F9-47BE-9B8C-2670D8AD527F}";
		private const string cst_IdentityRemoteMessage_OwnerAppDomain = "{9A439118-989E-472B-A98E-8883FC221337}";

		private static IOxAppDomainContext currentAppDomainContext;
		private static IOxAsyncOperationManager _OxAsyncOperationManager;

		private static IOxIdentityAppDomain currentIdentity;

		private static IOxControlerAssembliesDependent _ControlerAssembliesDependent;

		internal static IOxIdentityAppDomain CurrentIdentity
		{
			[ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
			get
			{
				// Built from the domain slots on first read and cached for later reads.
				if (OxAppDomainManager.currentIdentity == null)
				{
					lock (typeof(OxAppDomainManager))
					{
						OxAppDomainManager.currentIdentity = new OxIdentityAppDomain(System.AppDomain.CurrentDomain, OxAppDomainManager.GetEntryAssembly(), OxAppDomainManager.GetIsPlugIn(), OxAppDomainManager.GetIdentityOwnerAppDomain());
					}
				}
				return OxAppDomainManager.currentIdentity;
			}
		} //CurrentIdentity

		public static IOxAsyncOperationManager OxAsyncOperationManager
		{
			get
			{
				return OxAppDomainManager._OxAsyncOperationManager;
			}
			set
			{
				lock (typeof(OxAppDomainManager))
				{
					// Null is rejected. The previous manager is released through
					// ClassUtils.FreeAndNull before the new one is stored.
					if (value == null)
						throw new OxArgumentNullException("OxAsyncOperationManager");
					ClassUtils.FreeAndNull<IOxAsyncOperationManager>(ref OxAppDomainManager._OxAsyncOperationManager);
					OxAppDomainManager._OxAsyncOperationManager = value;
				}
			}
		}

		static OxAppDomainManager()
		{
		}

		public static IOxAppDomainContext CurrentAppDomainContext
		{
			get { return currentAppDomainContext; }
		}

		[ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
		internal static void SetAppDomainContext(IOxAppDomainContext appDomainContext)
		{
			lock (typeof(OxAppDomainManager))
			{
				// Only one context is allowed per domain, and a second registration throws
				// CriticalErrorAppDomainContextException. A successful registration also installs
				// a DefaultAsyncOperationManager and creates the dependency controller for this
				// context.
				if (OxAppDomainManager.currentAppDomainContext != null)
					throw new CriticalErrorAppDomainContextException("AppDomain Context duplicate : " + appDomainContext.GetType());
				OxAppDomainManager.currentAppDomainContext = appDomainContext;
				OxAppDomainManager._OxAsyncOperationManager = new DefaultAsyncOperationManager();
				OxAppDomainManager._ControlerAssembliesDependent = new _ControlerAssembliesDependent(appDomainContext);
			}
		}
	}
}
