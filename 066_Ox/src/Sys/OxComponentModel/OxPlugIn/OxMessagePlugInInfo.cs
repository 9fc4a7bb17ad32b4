/*
 * Describes a message plug-in by command id, actions, services and an ignore flag, all passed to
 * OxPlugInInfo unchanged.
 */
using System;

namespace Ox.Sys.OxComponentModel.OxPlugIn
{
    [Serializable]
	internal sealed class OxMessagePlugInInfo: OxPlugInInfo
	{
        [System.Security.Permissions.ReflectionPermissionAttribute(System.Security.Permissions.SecurityAction.Assert, Flags = System.Security.Permissions.ReflectionPermissionFlag.MemberAccess)]
        public OxMessagePlugInInfo(IOxCommandId uid, IOxPlugInActionInfo[] actions, IOxPlugInServices service , bool ignore)
            : base(uid, actions, service , ignore)
        {
        }

		/// <summary>
		/// Adds no behaviour; the plug-in instance comes from the base implementation.
		/// </summary>
		protected override IOxPlugIn NewPlugIn()
		{
			return base.NewPlugIn();
		}
	}
}
