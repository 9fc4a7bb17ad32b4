/*
 * Default handler factory: it instantiates the plug-in's declared type through reflection and
 * casts it to IOxPlugInProcessorHandler, so a type not implementing that interface fails with
 * InvalidCastException at this cast.
 */
namespace Ox.Sys.OxComponentModel.OxPlugIn {
    using System;

    using Ox.Sys.ModelException;
    using Ox.Sys.OxComponentModel.OxValidator;

    using Ox.Framework.Sys.Utils;
    using Ox.Framework.Sys.PRISATROCollection;

    using System.Security.Permissions;

    [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
    internal sealed class FactoryPlugInProcessorHandler : IOxFactoryPlugInProcessorHandler {
        #region IOxFactoryPlugInProcessorHandler Members
        public IOxPlugInProcessorHandler NewPlugInProcessorHandler(IOxPlugIn plugIn) {
            return (IOxPlugInProcessorHandler)TypeUtils.CreateInstanceWithReflectionPermission(plugIn.Info.PlugInType);
        }
        #endregion
    }
}
