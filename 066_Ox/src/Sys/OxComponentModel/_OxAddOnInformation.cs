/*
 * Holds an add-on's display text, tooltip, description and ignore flag; any caller can read these
 * values, but only code within this assembly can set them. The assembly constructor fills Text and
 * Description from the assembly's title and description, sets ToolTip to empty and leaves Ignore
 * false.
 */
using System;
using System.Reflection;
using System.Security.Permissions;
using Ox.Framework.Sys.RegisterClasse.Classes;
using Ox.Framework.Sys.Utils;

namespace Ox.Sys.OxComponentModel
{
    [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
    internal sealed class _OxAddOnInformation : _IOxAddOnInformation
    {
        private string _text;
        private string _toolTip;
        private string _description;
        private bool _ignore;
        /// <summary>
        /// Leaves every string null and Ignore false, for code that sets the properties itself.
        /// </summary>
        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        public _OxAddOnInformation(){}

        /// <summary>
        /// Only the title and description come from the assembly; ToolTip is set to an empty string
        /// rather than left null.
        /// </summary>
        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        public _OxAddOnInformation(Assembly assembly)
        {
            Text = StandardAttributeUtils.GetAssemblyTitle(assembly);
            Description = StandardAttributeUtils.GetAssemblyDescription(assembly);
            ToolTip = string.Empty;
        }

        #region IOxAddOnInformation Members

        public string Text
        {
            get { return _text; }

            [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
            internal set { _text = value; }
        }

        public string ToolTip
        {
            get { return _toolTip; }

            [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
            internal set { _toolTip = value; }
        }

        public string Description
        {
            get { return _description; }

            [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
            internal set { _description = value; }
        }

        /// <summary>
        /// Neither constructor sets this flag, so it starts false unless internal code sets it.
        /// </summary>
        public bool Ignore {
            get { return _ignore; }
            [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
            internal set { _ignore = value; }
        }
        #endregion
    }

}
