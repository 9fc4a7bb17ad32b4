/*
 * An internal placeholder command info built with an empty command id, empty text, tooltip and
 * description, and Ignore set to true. On explicit dispose it frees its id and then always defers
 * to the base class.
 */
using Ox.Framework.Sys.ComposantModel;
using System.Security.Permissions;

namespace Ox.Sys.OxComponentModel.OxPlugIn
{
	[ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
	internal sealed class _OxEmptyCommandIdInfo : OxCommandIdInfo
	{
		[ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
		protected override void DoExpliciteDispose(ref IOxCommandId id)
		{
			try
			{
				// The id is freed first, and the finally block still runs the base disposal if
				// freeing throws.
				Ox.Framework.Sys.Utils.ClassUtils.FreeAndNull(ref id);
			}
			finally
			{
				base.DoExpliciteDispose(ref id);
			}
		}

		[ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
		public _OxEmptyCommandIdInfo()
			: base()
		{
			this.SetId(OxCommandId.EmptyCommandId(null));
			this.Text = string.Empty;
			this.ToolTip = string.Empty;
			this.Description = string.Empty;

			this.Ignore = true;
		}
	}
}
