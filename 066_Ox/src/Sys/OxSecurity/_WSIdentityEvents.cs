/*
 * Raises identity-change events on behalf of an owning object, keeping handlers in the base class
 * store under three private key objects. Each event's add and remove goes to its own key.
 * BeforeChangeIdentity raises the before list. ChangeIdentity raises the list behind
 * AsyncIdentityChanged first and then the IdentityChanged list, building arguments only when
 * handlers exist.
 */
using System;
using System.Security.Permissions;
using Ox.Framework.Sys.Interfaces;
using Ox.Sys.OxComponentModel;

namespace Ox.Sys.OxSecurity
{
	/// <summary>
	/// Classe de gestion des évènements d'une identité
	/// </summary>
	[ReflectionPermission(SecurityAction.Assert, Flags=ReflectionPermissionFlag.MemberAccess)]
	sealed class _WSIdentityEvents :
		_AsyncEventCrossDomain,
		IMelneLinIdentityEvents
	{
		#region Constructeur
		
		[ReflectionPermission(SecurityAction.Assert, Flags=ReflectionPermissionFlag.MemberAccess)]
		public _WSIdentityEvents(object sender) : base ()
		{
			// Stored so that every raised event reports this owner as its sender rather than this
			// events object.
			this.sender = sender;
		}
		
		
		#endregion
		#region Elements privés
		
		/// <summary>
		/// Always reports true, whatever handlers are registered.
		/// </summary>
		override public bool IsAsyncOperation {
			get {
				return true;
			}
		}

		private object sender;
		
		#endregion
		#region Gestion des codes d'évènements

		/// <summary>
		/// Each key is a distinct object instance, so the three handler lists never collide in the
		/// base store.
		/// </summary>
		private readonly object _IdentityChanged = new object();
		private readonly object _AIdentityChanged = new object();
		private readonly object _BeforeIdentityChanged = new object();
	
		#endregion
		#region Implementations de IOxIdentityEvents
		[ReflectionPermission(SecurityAction.Assert, Flags=ReflectionPermissionFlag.MemberAccess)]
		public void BeforeChangeIdentity(IWSIdentity oldIdentity, IWSIdentity newIdentity)
		{
			IdentityChangedArgs args = null;
			// The arguments are built only when at least one handler is registered under this key.
			if(this.Contains(_BeforeIdentityChanged))
			{
				args = new IdentityChangedArgs(oldIdentity, newIdentity);
				this.DoEvent<IdentityChangedArgs>(this.sender, _BeforeIdentityChanged, ref args, false);
			}
		}

		[ReflectionPermission(SecurityAction.Assert, Flags=ReflectionPermissionFlag.MemberAccess)]		
		public void ChangeIdentity(IWSIdentity oldIdentity, IWSIdentity newIdentity)
		{
			IdentityChangedArgs args = null;
			// This list is raised first and with true as the last argument, while the
			// IdentityChanged list follows with false.
			if(this.Contains(_AIdentityChanged))
			{
				args = new IdentityChangedArgs(oldIdentity, newIdentity);
				this.DoEvent(this.sender, _AIdentityChanged, ref args, true);
			}
			if(this.Contains(_IdentityChanged))
			{
				// A new arguments object is built here, so this raise does not get the instance
				// passed by reference to the previous one.
				args = new IdentityChangedArgs(oldIdentity, newIdentity);
				this.DoEvent(this.sender, _IdentityChanged, ref args, false);
			}
		}
		
		#endregion
		#region Implementation de IOxIdentityEvents déclarée par IMelneLinIdentityEvents (via IApartTCContextEvents)
		
		public event OxIdentityChangedHandler BeforeIdentityChanged
		{
			add { this.AddEvent(this._BeforeIdentityChanged, value); }
			remove { this.RemoveEvent(this._BeforeIdentityChanged, value); }
		}
		public event OxIdentityChangedHandler IdentityChanged
		{
			add { this.AddEvent(this._IdentityChanged, value); }
			remove { this.RemoveEvent(this._IdentityChanged, value); }
		}
		public event OxIdentityChangedHandler AsyncIdentityChanged
		{
			add { this.AddEvent(this._AIdentityChanged, value); }
			remove { this.RemoveEvent(this._AIdentityChanged, value); }
		}
		#endregion
	}
}
