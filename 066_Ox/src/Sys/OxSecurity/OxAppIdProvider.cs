/*
 * Exposes the process-wide AppId through IOxAppIdProvider by forwarding to MelneLinInformations,
 * so the first call of either method can trigger loading from the entry assembly.
 */
using System;
using System.Security.Permissions;

namespace Ox.Sys.OxSecurity
{
	/// <summary>
	/// Description of OxAppIdProvider.
	/// </summary>
	[ReflectionPermission(SecurityAction.Assert, Flags=ReflectionPermissionFlag.MemberAccess)]
	sealed public class OxAppIdProvider :
		IOxAppIdProvider
	{
		[ReflectionPermission(SecurityAction.Assert, Flags=ReflectionPermissionFlag.MemberAccess)]
		public OxAppIdProvider()
		{}
		
		[ReflectionPermission(SecurityAction.Assert, Flags=ReflectionPermissionFlag.MemberAccess)]
		public string GetAppID()
		{
			// Returns the value half of the cached pair.
			return MelneLinInformations.CurrentAppId;
		}
		
		public string GetUAppID()
		{
			// Returns the key half of the cached pair.
			return MelneLinInformations.CurrentUAppId;
		}
	}
}
