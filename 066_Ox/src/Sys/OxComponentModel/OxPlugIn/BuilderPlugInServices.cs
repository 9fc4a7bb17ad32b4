/*
 * Reads plug-in declarations from an assembly's attributes and turns them into plug-in info and
 * root menu group entries. Each attribute supplies its own IOxPlugInServices, and that service's
 * command id and info factories build the objects, so one assembly can mix service sets.
 * GetPlugInfo yields plug-ins whose metadata is the type each attribute names. GetRootMenuGroup
 * yields menu groups whose metadata is the assembly itself. Both throw on a repeated identifier,
 * and they differ when the assembly has no matching attributes: the first returns null, the second
 * an empty array.
 */
namespace Ox.Sys.OxComponentModel.OxPlugIn {

    using System;
    using System.Reflection;
    using Ox.Sys.ModelException;

    using Ox.Framework.Sys.Utils;

    using Ox.Framework.Sys.PRISATROCollection;
    using Ox.Framework.Sys.PRISATROCollection.PRISATROGeneric;

    using System.Security.Permissions;

    [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
    internal sealed class BuilderPlugInServices : IOxBuilderPlugInServices {
        #region IOxBuilderPlugInServices Members
        public IOxPlugInInfo[] GetPlugInfo(Assembly plugInAssembly) {
            IOxPlugInServices service = null;

            OxAbstractPlugInTypeAttribute[] arrsPlugInType = StandardAttributeUtils.GetCustomAttributes<OxAbstractPlugInTypeAttribute, Assembly>(plugInAssembly, true);

            if (CollectionUtils.IsElementArray(arrsPlugInType)) {
                PRISATROInterfaceList<OxPlugInInfo, IOxPlugInInfo> arrPlugInInfo = new PRISATROInterfaceList<OxPlugInInfo, IOxPlugInInfo>(arrsPlugInType.Length);

                foreach (OxAbstractPlugInTypeAttribute plugInType in arrsPlugInType) {
                    service = plugInType.Services;
                    // The duplicate test comes before anything is built for the attribute, so a
                    // repeated UId aborts the whole scan and no partial result is returned.
                    if (arrPlugInInfo.Contains((object)plugInType.UId)) {
                        throw new OxDuplicatePlugInException(plugInType.UId.ToString() + " : " + plugInType.TypeOfPluIn.FullName);
                    }

                    // The command id's metadata is the declared plug-in type, which
                    // FactoryPlugInInfo then reads for action, text and description attributes.
                    IOxCommandId cmdId = service.FactoryCommandId.NewCommandId(service, plugInType.UidValue, plugInType.MenuGroupValue, plugInType.TypeOfPluIn);
                    IOxPlugInInfo plugInInfo = service.FactoryPlugInInfo.NewPlugInInfo(service, cmdId);

                    arrPlugInInfo.Add(plugInInfo);
                }

                return arrPlugInInfo.ExtractIT();
            }

            // Null, not an empty array, signals an assembly that declares no plug-ins, so callers
            // must check for it.
            return null;
        }

        public IOxCommandIdInfo[] GetRootMenuGroup(Assembly plugInAssembly) {
            IOxPlugInServices service = null;

            OxRootMenuGroupAttribute[] arrsPlugInType = StandardAttributeUtils.GetCustomAttributes<OxRootMenuGroupAttribute, Assembly>(plugInAssembly, true);

            if (CollectionUtils.IsElementArray(arrsPlugInType)) {
                PRISATROInterfaceList<OxMenuGroupCommandIdInfo, IOxCommandIdInfo> arrPlugInInfo = new PRISATROInterfaceList<OxMenuGroupCommandIdInfo, IOxCommandIdInfo>(arrsPlugInType.Length);

                foreach (OxRootMenuGroupAttribute plugInType in arrsPlugInType) {
                    service = plugInType.Services;
                    if (arrPlugInInfo.Contains((object)plugInType.UidValue)) {
                        throw new OxDuplicateMenuGroupException(plugInType.UId.ToString() + " : " + plugInType.Text);
                    }

                    IOxCommandId cmdId;
                    // An empty Guid means the group declares no identifier of its own, so an empty
                    // command id is built from its menu group and the assembly instead.
                    if (plugInType.UidValue == Guid.Empty) {
                        cmdId = service.FactoryCommandId.NewEnmptyCommandId(service, plugInType.MenuGroupValue, plugInAssembly);
                    } else {
                        cmdId = service.FactoryCommandId.NewCommandId(service, plugInType.UidValue, plugInType.MenuGroupValue, plugInAssembly);
                    }
                    OxMenuGroupCommandIdInfo cmdInfo = new OxMenuGroupCommandIdInfo(cmdId, plugInType.Ignore);
                    cmdInfo.Description = plugInType.Description;
                    cmdInfo.Text = plugInType.Text;
                    cmdInfo.ToolTip = plugInType.ToolTip;

                    arrPlugInInfo.Add(cmdInfo);
                }

                return arrPlugInInfo.ExtractIT();
            }

            return CollectionUtils.EmptyArray<IOxCommandIdInfo>();
        }
        #endregion
    }
}
