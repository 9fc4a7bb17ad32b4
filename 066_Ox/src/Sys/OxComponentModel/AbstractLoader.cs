/*
 * Adds a run and stop cycle on top of the AppDomain component lifecycle, with the domain identity
 * itself as the key. Run and Stop each validate through CheckStep, call the subclass hook, and
 * only then change the _IsRun and _IsStop flags. As a result, a hook that throws leaves the state
 * unchanged. Hashing, text and equality are all taken from the identity Id.
 */
using System;
using Ox.Sys.ModelException;
using Ox.Framework.Sys;
using Ox.Framework.Sys.Utils;
using Ox.Framework.Sys.Interfaces;
using System.Security;
using System.Security.Permissions;
using System.Runtime;
using System.Runtime.CompilerServices;
using System.Runtime.Remoting;
using System.Runtime.Remoting.Lifetime;
using System.Runtime.Remoting.Activation;
using System.Runtime.Versioning;
using OxL = Ox.Framework.Sys.Utils.OxLogger;
using System.Xml.Serialization;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Framework.Sys.PRISATROReflection;

namespace Ox.Sys.OxComponentModel
{
	#region Class : AbstractLoader

	/// <summary>
	/// Implementation d'une classe qui expose des fonctionalité lié au contexte d'un AppDomain.
	/// </summary>
	[Serializable()]
	public abstract class AbstractLoader : AbstractAppDomainComponent<IOxIdentityAppDomain, IOxLoader>,  IOxLoader
	{
		#region IOxLoader Members

		private bool _IsRun;

		public bool IsRunning
		{
			get
			{
				return this._IsRun;
			}
		}

		protected bool IsRun
		{
			get
			{
				return this._IsRun;
			}
		}

		protected abstract void DoRun(IOxIdentityAppDomain identity);

		protected bool IsStop
		{
			get
			{
				return this._IsStop;
			}
		}

		protected abstract void DoStop(IOxIdentityAppDomain identity);

		#endregion

		/// <summary>
		/// Starts as true, so a loader that has never run counts as stopped.
		/// </summary>
		private bool _IsStop = true;

		protected AbstractLoader()
		{
		}

		protected AbstractLoader(IOxIdentityAppDomain uid) : base(uid)
		{
		}

		#region override members

		/// <summary>
		/// Clears the identity reference passed in during explicit disposal.
		/// </summary>
		protected override void DoExpliciteDispose(ref IOxIdentityAppDomain id)
		{
			id = null;
		}

		#endregion

		#region CompareTemplate members

		protected sealed override int DoGetHashCode()
		{
			return Id.GetHashCode();
		} //DoGetHashCode
		protected sealed override string DoToString()
		{
			return Id.ToString();
		} //DoToString

		/// <summary>
		/// Equality is decided entirely by the stored identity compared with the other identity.
		/// </summary>
		protected sealed override bool DoEquals(IOxIdentityAppDomain other)
		{
			return this.Id.Equals(other);
		} //DoEqual
		protected sealed override int DoCompareTo(IOxIdentityAppDomain other)
		{
			return this.CompareTo((object)other);
		} //DoCompareTo
		#endregion

		/// <summary>
		/// The base checks cover initialization order and identity. This override makes Run fail
		/// while already running, and makes Stop require running and not stopped. For example, the
		/// sequence Run, Stop, Run is accepted, but a second Stop in a row fails with "IsRun =
		/// false".
		/// </summary>
		internal override void CheckStep(OxLoaderStep step, IOxIdentityAppDomain identity)
		{
			base.CheckStep(step, identity);
			switch (step)
			{
				case OxLoaderStep.Run:
					if (this._IsRun)
					{
						throw new LoaderException("IsRun = true");
					}
					break;
				case OxLoaderStep.Stop:
					{
						if (!this._IsRun)
						{
							throw new LoaderException("IsRun = false");
						}
						if (this._IsStop)
						{
							throw new LoaderException("IsStop = true");
						}
					}
					break;
			}
		}

		#region IOxLoader Members
		public void Run(IOxIdentityAppDomain identity)
		{
			this.CheckStep(OxLoaderStep.Run, identity);
			this.DoRun(identity);
			this._IsRun = true;
			this._IsStop = false;
		}

		public void Stop(IOxIdentityAppDomain identity)
		{
			this.CheckStep(OxLoaderStep.Stop, identity);
			this.DoStop(identity);
			this._IsStop = true;
			this._IsRun = false;
		}
		#endregion
	}
	#endregion
}
