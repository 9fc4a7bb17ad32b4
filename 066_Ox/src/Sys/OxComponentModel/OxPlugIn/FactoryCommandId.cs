/*
 * Builds command ids straight from their parts. Every method ignores its service argument and
 * defers to OxCommandId: its constructor for an identified command, or EmptyCommandId for one
 * without its own Guid.
 */
namespace Ox.Sys.OxComponentModel.OxPlugIn {

    using System;
    using System.Reflection;

    using System.Security.Permissions;

    [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
    internal sealed class FactoryCommandId : IOxFactoryCommandId {
        #region IOxFactoryCommandId Members
        public IOxCommandId NewCommandId(IOxPlugInServices service, Guid uid, Guid menuGroup, ICustomAttributeProvider metaData) {
            return new OxCommandId(uid, menuGroup, metaData);
        }

        public IOxCommandId NewEnmptyCommandId(IOxPlugInServices service, Guid menuGroup, ICustomAttributeProvider metaData) {
            return OxCommandId.EmptyCommandId(menuGroup, metaData);
        }

        /// <summary>
        /// Same as the overload above, but with no menu group given.
        /// </summary>
        public IOxCommandId NewEnmptyCommandId(IOxPlugInServices service, System.Reflection.ICustomAttributeProvider metaData) {
            return OxCommandId.EmptyCommandId(metaData);
        }
        #endregion
    }
}
