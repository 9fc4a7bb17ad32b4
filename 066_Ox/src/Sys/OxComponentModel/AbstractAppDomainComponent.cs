/*
 * Gives a component a lifecycle tied to one AppDomain identity. Initialization stores the caller's
 * identity and runs the subclass hook. Finalization runs the teardown hook and then disposes. Both
 * steps go through CheckStep, which compares the caller's identity with the stored one and uses
 * the _IsInitialization and _IsFinalization flags to reject steps taken out of order. The order is
 * Initialization, then any Run and Stop steps added by subclasses, then Finalization. Each
 * instance also carries its own lock object and a Guid created at construction.
 */
using System;
using System.Security;
using System.Security.Permissions;
using System.Runtime;
using System.Runtime.CompilerServices;
using System.Runtime.Remoting;
using System.Runtime.Remoting.Lifetime;
using System.Runtime.Remoting.Activation;
using System.Runtime.Versioning;
using System.ComponentModel;
using System.Xml.Serialization;

using Ox.Sys.ModelException;
using Ox.Framework.Sys;
using Ox.Framework.Sys.Utils;

using Ox.Framework.Sys.PRISATROReflection;
using Ox.Framework.Sys.Interfaces;

namespace Ox.Sys.OxComponentModel
{
	/// <summary>
	/// Implementation d'une classe qui expose des fonctionalité lié au contexte d'un AppDomain.
	/// </summary>
	/// <typeparam name="Key">Identifiant</typeparam>
	/// <typeparam name="IT">Interface qui va supporter les traitements liés au contexte de l'appDomain</typeparam>
	[Serializable()]
	public abstract class AbstractAppDomainComponent<Key, IT> : AbstractIdentifInstance<Key, IT>, IOxAppDomainComponent
		where IT : IOxAppDomainComponent, IITCIdInstance<Key, IT>
	{
		/// <summary>
		/// Constructeur d'initialisation.
		/// </summary>
		protected AbstractAppDomainComponent()
		{
			this.LockInstance(true);
		}

		/// <summary>
		/// Constructeur d'initialisation.
		/// </summary>
		/// <param name="uid">Identifiant d'une instance.</param>
		protected AbstractAppDomainComponent(Key uid)
			: base(uid)
		{
			this.LockInstance(true);
		}

		#region ObjContext
		/// <summary>
		/// Assigned only by Initialization and null until then, which is why CheckStep skips the
		/// identity comparison for the Initialization step.
		/// </summary>
		private IOxIdentityAppDomain identityContext;
		[Browsable(true)]
		[Category("Informations"), TypeConverter(typeof(ExpandableObjectConverter))]
		public IOxIdentityAppDomain IdentityContext
		{
			[ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
			get
			{
				return this.identityContext;
			}
		}
		#endregion

		#region Default Implementation Handler

		#region Check
		/// <summary>
		/// The identity is checked first and must equal the stored one. Then a null value throws
		/// OxArgumentNullException. A string that STRUtils reports as blank, for example "  ",
		/// throws OxArgumentException with "&lt;valueName&gt; not defined". Values of any other
		/// type are only null-checked, because the type test is an exact match on string.
		/// </summary>
		protected void CheckValueAndIdentityContext(IOxIdentityAppDomain identity, object value, string valueName)
		{
			this.CheckIdentityContext(identity);
			if (value == null)
			{
				throw new OxArgumentNullException(valueName);
			}
			if (value.GetType() == typeof(string) && STRUtils.IsNullOrWhiteSpace(value.ToString()))
			{
				throw new OxArgumentException(valueName + " not defined");
			}
		}

		/// <summary>
		/// Check Identity Context
		/// </summary>
		/// <param name="identity">Identity</param>
		protected void CheckIdentityContext(IOxIdentityAppDomain identity)
		{
			this.CheckIdentityContext(identity, true);
		}

		/// <summary>
		/// Check Identity Context
		/// </summary>
		/// <param name="identity">Identity</param>
		/// <param name="identityContext">Check Identity Context</param>
		internal void CheckIdentityContext(IOxIdentityAppDomain identity, bool identityContext)
		{
			if (identity == null)
			{
				throw new OxArgumentNullException("identity");
			}
			// With the flag set, the caller must present an identity equal to the stored one. A
			// mismatch throws LoaderException with both values formatted as "stored!=given".
			if (identityContext && !this.identityContext.Equals(identity))
			{
				throw new LoaderException(string.Format("{0}!={1}", this.identityContext, identity));
			}
		}

		/// <summary>
		/// Check step
		/// </summary>
		/// <param name="step"></param>
		/// <param name="identity"></param>
		internal virtual void CheckStep(OxLoaderStep step, IOxIdentityAppDomain identity)
		{
			// The comparison is skipped only for Initialization, because no identity has been
			// stored yet at that point.
			this.CheckIdentityContext(identity, step != OxLoaderStep.Initialization);
			switch (step)
			{
				// Initialization is accepted only when the component is neither initialized nor
				// finalized, so a second Initialization fails.
				case OxLoaderStep.Initialization:
					if (this._IsInitialization)
					{
						throw new LoaderException(GetType().FullName + " : IsInitialization = true");
					}
					if (this._IsFinalization)
					{
						throw new LoaderException(GetType().FullName + " : IsFinalizationOk = true");
					}
					break;
				// Run and Stop need a completed Initialization and no Finalization. The running
				// and stopped state is checked separately by AbstractLoader's override.
				case OxLoaderStep.Run:
				case OxLoaderStep.Stop:
					{
						if (!this._IsInitialization)
						{
							throw new LoaderException(GetType().FullName + " : IsInitialization = false");
						}
						if (this._IsFinalization)
						{
							throw new LoaderException(GetType().FullName + " : IsInitialization = true");
						}
					}
					break;
				// Finalization needs a completed Initialization and may be done only once.
				case OxLoaderStep.Finalization:
					if (!this._IsInitialization)
					{
						throw new LoaderException(GetType().FullName + " : IsInitialization = false");
					}
					if (this._IsFinalization)
					{
						throw new LoaderException(GetType().FullName + " : IsFinalization = true");
					}
					break;
				// Any step value not listed above throws OxTechnicalException carrying the step's
				// name.
				default:
					throw new OxTechnicalException(step.ToString());
			}
		}
		#endregion

		#region Initialization
		private bool _IsInitialization;
		protected bool IsInitialization
		{
			get
			{
				return this._IsInitialization;
			}
		}

		/// <summary>
		/// Called after the identity is stored but before _IsInitialization is set, so
		/// IsInitialization still reads false inside it. If it throws, the flag stays false and
		/// Initialization can be called again.
		/// </summary>
		protected abstract void DoInitialization(IOxIdentityAppDomain identity);

		/// <summary>
		/// Runs once _IsInitialization is already true. An exception here leaves the component
		/// marked as initialized.
		/// </summary>
		protected virtual void DoAfterInitialization(IOxIdentityAppDomain identity)
		{
		}
		#endregion

		#region Finalization
		private bool _IsFinalization;
		protected bool IsFinalization
		{
			get
			{
				return this._IsFinalization;
			}
		}

		/// <summary>
		/// Called before _IsFinalization is set. If it throws, Dispose is not reached and the
		/// component stays initialized but not finalized.
		/// </summary>
		protected abstract void DoFinalization(IOxIdentityAppDomain identity);
		#endregion

		#endregion

		#region IITCSyncClasse Members

		[Browsable(false)]
		public object SyncRoot
		{
			get
			{
				return syncRoot;
			}
		}

		/// <summary>
		/// Lock object for this instance, exposed through SyncRoot. The code in this class does not
		/// lock on it itself.
		/// </summary>
		object syncRoot = new object();

		[Browsable(false)]
		public abstract bool IsSynchronized
		{
			get;
		}
		#endregion

		#region IITCInstanceMember Members
		/// <summary>
		/// Created once per instance at construction and unrelated to the Key identifier, so two
		/// instances with equal keys still have different InstanceIds.
		/// </summary>
		private Guid _InstanceId = Guid.NewGuid();
		[Browsable(false)]
		public Guid InstanceId
		{
			get
			{
				return this._InstanceId;
			}
		}
		#endregion

		#region IOxAppDomainObject Members

		/// <summary>
		/// Initialize
		/// </summary>
		/// <param name="identity"></param>
		[ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
		public virtual void Initialization(IOxIdentityAppDomain identity)
		{
			this.CheckStep(OxLoaderStep.Initialization, identity);
			// The identity is stored before DoInitialization so the hook can already read
			// IdentityContext.
			this.identityContext = identity;
			this.DoInitialization(identity);
			this._IsInitialization = true;
			this.DoAfterInitialization(identity);
		}

		/// <summary>
		/// Finalize
		/// </summary>
		/// <param name="identity"></param>
		[ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
		public virtual void Finalization(IOxIdentityAppDomain identity)
		{
			this.CheckStep(OxLoaderStep.Finalization, identity);
			this.DoFinalization(identity);
			this._IsFinalization = true;
			// Disposal is the last step. ExpliciteDispose accepts it because _IsFinalization was
			// just set to true.
			this.Dispose();
		}
		#endregion

		/// <summary>
		/// Disposing a component that was initialized but not finalized throws
		/// LoaderFinalizationException, which includes the identity. The finally block still runs
		/// the base disposal before that exception reaches the caller. A component that was never
		/// initialized disposes without error.
		/// </summary>
		protected override void ExpliciteDispose()
		{
			try
			{
				if (this._IsInitialization && !this._IsFinalization)
				{
					throw new LoaderFinalizationException(GetType().FullName + ".Dispose() --> Finalization" + " : " + this.identityContext);
				}
				this.LockInstance(false);
			}
			finally
			{
				base.ExpliciteDispose();
			}
		}

		protected void LockInstance(bool lockInstance)
		{
		}
	}
}
