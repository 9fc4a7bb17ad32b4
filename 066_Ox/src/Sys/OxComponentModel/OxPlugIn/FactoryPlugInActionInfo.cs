/*
 * Collects the action declarations attached to a plug-in's metadata and turns each into an action
 * info whose command id comes from the service's command id factory. Declarations are sorted by
 * key, checked for duplicate identifiers and copied into an array; metadata without any
 * declarations gives null.
 */
namespace Ox.Sys.OxComponentModel.OxPlugIn {
    using System;
    using System.Reflection;
    using System.Collections.Generic;

    using Ox.Framework.Sys.Utils;

    using Ox.Sys.ModelException;
    using Ox.Sys.OxComponentModel.OxComponent;

    using System.Security.Permissions;

    [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
    internal sealed class FactoryPlugInActionInfo : IOxFactoryPlugInActionInfo {
        #region IOxFactoryPlugInActionInfo Members

        /// <summary>
        /// Creates a new plugin info.
        /// </summary>
        /// <param name="service">The service.</param>
        /// <param name="rule">The rule.</param>
        /// <param name="metaData">The meta data.</param>
        private static IOxPlugInActionInfo NewPlugInInfo(IOxPlugInServices service, OxPlugInActionInfoAttribute rule, ICustomAttributeProvider metaData) {
            // The command id reuses the plug-in's own metadata, and Text, ToolTip, Description and
            // Key are copied from the attribute unchanged.
            return new OxPlugInActionInfo(service.FactoryCommandId.NewCommandId(service, rule.UidValue, rule.MenuGroupValue, metaData), rule.Ignore) {
                Text = rule.Text,
                ToolTip = rule.ToolTip,
                Description = rule.Description,
                Key = rule.Key
            };
        }

        /// <summary>
        /// Gets the plug in action info.
        /// </summary>
        /// <param name="service">The service.</param>
        /// <param name="metaData">The meta data.</param>
        public IOxPlugInActionInfo[] GetPlugInActionInfo(IOxPlugInServices service, ICustomAttributeProvider metaData) {
            OxPlugInActionInfoAttribute[] arrPlugInInfoRule = StandardAttributeUtils.GetCustomAttributes<OxPlugInActionInfoAttribute, ICustomAttributeProvider>(metaData);
            if (arrPlugInInfoRule != null && arrPlugInInfoRule.Length > 0) {
                List<OxPlugInActionInfoAttribute> temp = new List<OxPlugInActionInfoAttribute>(arrPlugInInfoRule);
                // Attributes with a null Key sort before any keyed one, and keyed ones compare by
                // their ToString text; for keys "b", null and "a" the order becomes null, "a",
                // "b".
                temp.Sort((OxPlugInActionInfoAttribute o1, OxPlugInActionInfoAttribute o2) => o1.Key != null ? (o2.Key != null ? o1.Key.ToString().CompareTo(o2.Key.ToString()) : 1) : (o2.Key != null ? -1 : 0));
                Dictionary<String, IOxPlugInActionInfo> dic = new Dictionary<String, IOxPlugInActionInfo>();
                foreach (OxPlugInActionInfoAttribute rule in temp) {
                    // A repeated UId throws on its second occurrence in sorted order, so no array
                    // is returned when any action is declared twice; a null UId makes ContainsKey
                    // throw ArgumentNullException.
                    if (!dic.ContainsKey(rule.UId)) {
                        dic.Add(rule.UId, NewPlugInInfo(service, rule, metaData));
                    } else {
                        throw new OxDuplicateActionException(rule.UId.ToString());
                    }
                }
                IOxPlugInActionInfo[] arrActionInfo = new IOxPlugInActionInfo[dic.Count];
                dic.Values.CopyTo(arrActionInfo, 0);
                return arrActionInfo;
            }

            // Returned when the lookup gives null or no attributes, so callers get null rather
            // than an empty array.
            return null;
        }
        #endregion
    }

}
