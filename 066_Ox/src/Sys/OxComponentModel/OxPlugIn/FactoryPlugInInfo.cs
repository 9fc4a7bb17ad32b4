/*
 * Builds a plug-in info from a command id by reading attributes off the id's metadata. Actions
 * come from the service's action info factory. Ignore, AutoLoad, Text, ToolTip and Description
 * come from a single OxPlugInInfoAttribute, and any of the three texts left empty is filled from
 * the matching description, display name or tooltip attribute. As a last step, a still-empty Text
 * becomes the command id's Id in string form.
 */
namespace Ox.Sys.OxComponentModel.OxPlugIn {

    using System;
    using System.Reflection;

    using System.Security.Permissions;

    using Ox.Framework.Sys.ComposantModel;
    using Ox.Framework.Sys.Utils;

    [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
    internal sealed class FactoryPlugInInfo : IOxFactoryPlugInInfo {

        /// <summary>
        /// Creates the plug in info.
        /// </summary>
        /// <param name="service">The service.</param>
        /// <param name="cmdId">The cmd id.</param>
        public IOxPlugInInfo NewPlugInInfo(IOxPlugInServices service, IOxCommandId cmdId) {
            IOxPlugInActionInfo[] arrActionInfo = service.FactoryPlugInActionInfo.GetPlugInActionInfo(service, cmdId.MetaData);

            OxPlugInInfoAttribute plugInInfo = null;
            if (cmdId.MetaData != null) {
                plugInInfo = StandardAttributeUtils.GetCustomAttributesNotAllowMultiple<OxPlugInInfoAttribute, ICustomAttributeProvider>(cmdId.MetaData, false);
            }

            // Ignore is fixed at construction and is false when no OxPlugInInfoAttribute is
            // present.
            OxPlugInInfo temp = new OxPlugInInfo(cmdId, arrActionInfo, service, plugInInfo != null ? plugInInfo.Ignore : false);
            if (cmdId.MetaData != null) {
                if (plugInInfo != null) {
                    // AutoLoadValue is assigned only when the attribute exists; otherwise it keeps
                    // whatever OxPlugInInfo starts with.
                    temp.AutoLoadValue = plugInInfo.AutoLoad;
                    temp.Description = plugInInfo.Description;
                    temp.Text = plugInInfo.Text;
                    temp.ToolTip = plugInInfo.ToolTip;
                }
                // The fallbacks only fill empty fields, so values from OxPlugInInfoAttribute win
                // over the general component-model attributes; an attribute Text of "Export" means
                // the display name attribute is never read.
                if (STRUtils.IsNullOrEmpty(temp.Description)) {
                    PRISATRODescriptionAttribute descriptionInfo = StandardAttributeUtils.GetCustomAttributesNotAllowMultiple<PRISATRODescriptionAttribute, ICustomAttributeProvider>(cmdId.MetaData, false);
                    if (descriptionInfo != null) {
                        temp.Description = descriptionInfo.Description;
                    }
                }
                if (STRUtils.IsNullOrEmpty(temp.Text)) {
                    PRISATRODisplayNameAttribute displayInfo = StandardAttributeUtils.GetCustomAttributesNotAllowMultiple<PRISATRODisplayNameAttribute, ICustomAttributeProvider>(cmdId.MetaData, false);
                    if (displayInfo != null) {
                        temp.Text = displayInfo.DisplayName;
                    }
                }
                if (STRUtils.IsNullOrEmpty(temp.ToolTip)) {
                    PRISATROToolTipAttribute tooltipInfo = StandardAttributeUtils.GetCustomAttributesNotAllowMultiple<PRISATROToolTipAttribute, ICustomAttributeProvider>(cmdId.MetaData, false);
                    if (tooltipInfo != null) {
                        temp.ToolTip = tooltipInfo.ToolTip;
                    }
                }
            }
            // Runs even without metadata, so an info with no attributes at all still gets text
            // from the command id's Id via ToString.
            if (STRUtils.IsNullOrEmpty(temp.Text)) {
                temp.Text = cmdId.Id.ToString();
            }
            return temp;
        }
    }
}
