using System;
using System.Security.Permissions;

namespace Ox.Sys.OxComponentModel.OxPlugIn {
	/// <summary>
	/// An implementation of <see cref="OxCommandIdInfo"/> that represents a placeholder for a 
	/// location where a dropdown menu will be added.
	/// </summary>
	[ReflectionPermission( SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess )]
	internal sealed class OxMenuGroupCommandIdInfo : OxCommandIdInfo {
		/// <summary>
		/// Constructor for the <see cref="OxMenuGroupCommandIdInfo"/> class.
		/// </summary>
		/// <param name="uid">A <see cref="IOxCommandId"/> value representing this object instance.</param>
		/// <param name="ignore">A value indicating whether this <see cref="IOxCommandId"/> should be ignored.</param>
		[ReflectionPermission( SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess )]
		public OxMenuGroupCommandIdInfo( IOxCommandId uid, bool ignore ) :
			base( uid, ignore )
		{
		}
	}
}
