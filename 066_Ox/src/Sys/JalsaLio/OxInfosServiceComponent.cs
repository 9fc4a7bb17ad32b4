/*
 * Describes registered services. _OxInfosServiceComponent holds a contract type with its
 * cross-domain and system-service flags. OxProxyServiceType wraps one service instance: its
 * constructor checks the instance against the registration mode and the caller's domain identity,
 * then derives the contract identity from OxServiceComponentAttribute. Equality, ordering and
 * hashing all use the contract type, so a wrapper can be matched directly against a Type. Copies
 * share the instance but never own it, so only the original disposes it.
 */
using System;
using System.Security.Principal;
using System.Security.Permissions;

using Ox.Sys.OxCorp;
using Ox.Framework.Sys;
using Ox.Framework.Sys.PRISATRORemoting;
using Ox.Framework.Sys.PRISATROReflection;
using Ox.Framework.Sys.Utils;

using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Contracts;

using Ox.Sys.ModelException;

namespace Ox.Sys.JalsaLio
{
	[Serializable]
	internal sealed class _OxInfosServiceComponent : PRISATROHideDiposeMashalByRef, IOxInfosServiceComponent
	{
		[NonSerialized]
		private Type typeOfContract;
		[NonSerialized]
		private bool isCrossDomain;
		[NonSerialized]
		private bool isSysService;

		#region IDispose
		[ReflectionPermission(SecurityAction.Assert, MemberAccess = true)]
		internal void Dispose()
		{
			DoDispose();
		}
		#endregion
		#region Constructor
		[ReflectionPermission(SecurityAction.Assert, MemberAccess = true)]
		private _OxInfosServiceComponent()
		{
		}

		[ReflectionPermission(SecurityAction.Assert, MemberAccess = true)]
		internal _OxInfosServiceComponent(Type typeOfContract,
			bool isCrossDomain)
		{
			this.typeOfContract = typeOfContract;
			this.isCrossDomain = isCrossDomain;
			// The flag is true only when the contract type itself carries
			// OxInternalSystemServiceAttribute; the false argument keeps inherited attributes out
			// of the lookup.
			this.isSysService = (StandardAttributeUtils.GetCustomAttributesNotAllowMultiple
				<OxInternalSystemServiceAttribute, Type>(this.typeOfContract, false) != null);
		}
		#endregion

		#region Implementation IOxInfosServiceComponent

		public Type TypeOfContract
		{
			get { return typeOfContract; }
		}

		public bool IsCrossDomain
		{
			get { return isCrossDomain; }
		}

		public bool IsSystemService
		{
			get { return isSysService; }
		}

		[ReflectionPermission(SecurityAction.Assert, MemberAccess = true)]
		public IOxInfosServiceComponent Copy()
		{
			// Uses the private constructor and copies the three stored flags as they are, so the
			// attribute lookup is not repeated.
			return new _OxInfosServiceComponent()
			{
				typeOfContract = typeOfContract,
				isCrossDomain = isCrossDomain,
				isSysService = isSysService
			};
		}

		[ReflectionPermission(SecurityAction.Assert, MemberAccess = true)]
		public object Clone()
		{
			return Copy();
		}
		#endregion
	}

	[Serializable]
	internal sealed class OxProxyServiceType : AbstractIdentifInstance<IOxInfosServiceComponent, IOxProxyServiceType>,
		IOxProxyServiceType
	{
		[NonSerialized]
		private bool manageInstance;
		[NonSerialized]
		private bool manageInstanceProxy;
		[NonSerialized]
		private Type typeOfService;
		[NonSerialized]
		private object service;
		[NonSerialized]
		private bool isRemoteInstance;
		[NonSerialized]
		private IOxIdentityAppDomain identityAppDomain;

		#region Component service
		[ReflectionPermission(SecurityAction.Assert, MemberAccess = true)]
		private static bool IsFreeInstance(Type type)
		{
			// True when the concrete service type carries OxManageInstanceServiceAttribute; this
			// becomes manageInstance, meaning this wrapper frees the instance on dispose.
			return (StandardAttributeUtils.GetCustomAttributesNotAllowMultiple
				<OxManageInstanceServiceAttribute, Type>(type, false) != null);
		}

		[ReflectionPermission(SecurityAction.Assert, MemberAccess = true)]
		private static bool GetIsCrossDomain(Type type)
		{
			OxAppDomainServiceAttribute l_UniqueAppDomainServiceAttribute =
				StandardAttributeUtils.GetCustomAttributesNotAllowMultiple
					<OxAppDomainServiceAttribute, Type>(type, false);

			// With no OxAppDomainServiceAttribute the service counts as local to its domain.
			if (l_UniqueAppDomainServiceAttribute != null)
			{
				return l_UniqueAppDomainServiceAttribute.CrossDomain;
			}
			return false;
		}

		[ReflectionPermission(SecurityAction.Assert, MemberAccess = true)]
		private static OxServiceComponentAttribute IsServiceComponent(Type type)
		{
			return StandardAttributeUtils.GetCustomAttributesNotAllowMultiple
					<OxServiceComponentAttribute, Type>(type, false);
		}
		#endregion
		#region Clear Memory : IITCComponentInitializer
		[ReflectionPermission(SecurityAction.Assert, MemberAccess = true)]
		protected override void DoExpliciteDispose(ref IOxInfosServiceComponent id)
		{
			try
			{
				// && binds tighter than ||, so the instance is freed when the wrapper owns a local
				// instance, or when it owns a remote proxy. Copies clear both flags, so disposing
				// a copy leaves the shared service and id untouched.
				if (manageInstance ||
					isRemoteInstance && manageInstanceProxy)
				{
					(id as _OxInfosServiceComponent).Dispose();
					id = null;
					PRISATRORemotingServicesHelper.FreeAndNull(ref service);
				}
			}
			finally
			{
				// The base dispose runs in finally, so it still happens if freeing the instance
				// throws.
				base.DoExpliciteDispose(ref id);
			}
		}
		#endregion

		#region SyncRoot
		[NonSerialized]
		private readonly object syncRoot = new object();
		#endregion
		#region Constructor
		/// <summary>
		/// Used only by Copy, which supplies an already-built id and sets the fields through an
		/// initializer.
		/// </summary>
		[ReflectionPermission(SecurityAction.Assert, MemberAccess = true)]
		private OxProxyServiceType(IOxInfosServiceComponent serviceComponent)
			: base(serviceComponent)
		{
		}

		[ReflectionPermission(SecurityAction.Assert, MemberAccess = true)]
		internal OxProxyServiceType(IOxIdentityAppDomain identityAppDomain,
			object service,
			OxRegistrationServiceType mode)
		{
			if (identityAppDomain == null)
			{
				throw new OxArgumentNullException("identityAppDomain");
			}
			if (service == null)
			{
				throw new OxArgumentNullException("service");
			}

			// A service that is a remoting proxy is treated as remote, and the wrapper owns that
			// proxy by default.
			this.isRemoteInstance = service.IsProxy();
			this.manageInstanceProxy = isRemoteInstance;
			// RemoteService mode accepts only proxies and LocalService mode only non-proxies. Any
			// other mode skips both checks.
			if (mode == OxRegistrationServiceType.RemoteService && !isRemoteInstance)
			{
				throw new OxNotRemoteServiceUnauthorizedException(service.GetType().FullName);
			}
			if (mode == OxRegistrationServiceType.LocalService && isRemoteInstance)
			{
				throw new OxRemoteServiceUnauthorizedException(service.GetType().FullName);
			}
			// Proxy status of the service must match that of the identity. For example, a local
			// object registered with a proxy identity throws OxSecurityException here.
			if (isRemoteInstance != identityAppDomain.IsProxy())
			{
				throw new OxSecurityException("Identity service is inconsistent");
			}
			this.identityAppDomain = identityAppDomain;

			// Identity
			this.typeOfService = service.GetType();

			OxServiceComponentAttribute l_UniqueServiceComponentAttribute =
				OxProxyServiceType.IsServiceComponent(typeOfService);

			if (l_UniqueServiceComponentAttribute == null)
			{
				throw new OxNotServiceComponentException(typeOfService.FullName);
			}

			_OxInfosServiceComponent l_Identity;

			// With no contract named in the attribute, the concrete type is its own contract.
			// Example: a class marked without a contract is looked up by its own type.
			if (l_UniqueServiceComponentAttribute.TypeOfContractService == null)
			{
				l_Identity = new _OxInfosServiceComponent(typeOfService,
						OxProxyServiceType.GetIsCrossDomain(typeOfService));
			}
			else
			{
				// A named contract must be an interface that the concrete type implements. In both
				// branches the cross-domain flag is read from the concrete type, not from the
				// contract.
				if (!l_UniqueServiceComponentAttribute.TypeOfContractService.IsInterface)
				{
					throw new OxSecurityServiceTypeException(
						l_UniqueServiceComponentAttribute.TypeOfContractService.FullName
						+ " : not interface");
				}
				if (ClassUtils.CheckInterface(
					typeOfService,
					l_UniqueServiceComponentAttribute.TypeOfContractService,
					false))
				{
					l_Identity = new _OxInfosServiceComponent(
						l_UniqueServiceComponentAttribute.TypeOfContractService,
						OxProxyServiceType.GetIsCrossDomain(typeOfService));
				}
				else
				{
					throw new OxInvalidCastException(
						typeOfService.FullName +
						" not implemented " +
						l_UniqueServiceComponentAttribute.TypeOfContractService.FullName);
				}
			}
			SetId(l_Identity);
			// Cross-domain services must be passed by reference across domains, so a type that is
			// not MarshalByRef is rejected after the id is set.
			if (l_Identity.IsCrossDomain && (!typeOfService.IsMarshalByRef))
			{
				throw new OxSecurityServiceTypeException(
					typeOfService.FullName + " not MarshalByRef");
			}

			this.service = service;
			this.manageInstance = OxProxyServiceType.IsFreeInstance(typeOfService);
			// An owned instance must be IDisposable, because disposal releases it through the
			// remoting helper.
			if (manageInstance && !(this.service is IDisposable))
			{
				throw new OxSecurityServiceTypeException(
					typeOfService.FullName + " not disposable");
			}
		}
		#endregion

		#region Virtual IITCIdentifiableInstance and IITCContractType

		/// <summary>
		/// Compares the contract type with a raw object; ExtendSupportedType limits such
		/// comparisons to Type values.
		/// </summary>
		protected sealed override bool ExtendEquals(object obj)
		{
			return Id.TypeOfContract.Equals(obj);
		}
		protected sealed override int ExtendCompareTo(object obj)
		{
			// Ordering against a Type uses the FullName strings of the two types.
			return Id.TypeOfContract.FullName.CompareTo(((Type)obj).FullName);
		}

		protected override bool ExtendSupportedType(object obj)
		{
			return obj is Type;
		}
		protected override int DoGetHashCode()
		{
			// The hash comes from the contract type alone, which keeps it consistent with equality
			// against both wrappers and Type values.
			return Id.TypeOfContract.GetHashCode();
		}
		protected override string DoToString()
		{
			return Id.TypeOfContract.ToString();
		}
		protected override bool DoEquals(IOxInfosServiceComponent other)
		{
			return Id.TypeOfContract.Equals(other.TypeOfContract);
		}
		protected override int DoCompareTo(IOxInfosServiceComponent other)
		{
			return Id.TypeOfContract.FullName.CompareTo(other.TypeOfContract.FullName);
		}
		#endregion

		#region IOxProxyServiceType Members
		#region  ITCIServiceInstance and PRISATROIdentifiableServiceInstance

		[ReflectionPermission(SecurityAction.Assert, MemberAccess = true)]
		public object GetService()
		{
			return service;
		}

		public object SyncRoot
		{
			[ReflectionPermission(SecurityAction.Assert, MemberAccess = true)]
			get { return syncRoot; }
		}

		public bool ManageInstance
		{
			get { return manageInstance; }
		}

		public bool IsSynchronized
		{
			// Always reports synchronized; callers lock on the per-instance syncRoot exposed by
			// SyncRoot.
			get { return true; }
		}

		public Type TypeOfService
		{
			[ReflectionPermission(SecurityAction.Assert, MemberAccess = true)]
			get
			{
				return typeOfService;
			}
		}

		public bool IsRemoteInstance
		{
			get { return isRemoteInstance; }
		}

		public IOxIdentityAppDomain IdentityAppDomain
		{
			[ReflectionPermission(SecurityAction.Assert, MemberAccess = true)]
			get { return identityAppDomain; }
		}
		#endregion
		#region IITCloneable
		[ReflectionPermission(SecurityAction.Assert, MemberAccess = true)]
		public IOxProxyServiceType Copy()
		{
			// Shares the same service and identity but clears manageInstance and
			// manageInstanceProxy, so the copy never frees the instance.
			return new OxProxyServiceType(Id.Copy())
			{
				identityAppDomain = identityAppDomain,
				isRemoteInstance = isRemoteInstance,
				manageInstance = false,
				service = service,
				typeOfService = typeOfService,
				manageInstanceProxy = false
			};
		}
		[ReflectionPermission(SecurityAction.Assert, MemberAccess = true)]
		public object Clone()
		{
			return Copy();
		}
		#endregion
		#endregion
	}
}
