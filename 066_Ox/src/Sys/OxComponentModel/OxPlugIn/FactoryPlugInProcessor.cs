/*
 * Creates the processing wrapper for a plug-in: it chooses a processor handler factory, asks it
 * for a handler for that plug-in, and wraps the handler in OxPlugInProcessing.
 */
namespace Ox.Sys.OxComponentModel.OxPlugIn {
    using System;
    using System.Reflection;

    using Ox.Sys.ModelException;
    using Ox.Sys.OxComponentModel.OxValidator;

    using Ox.Framework.Sys.Utils;
    using Ox.Framework.Sys.PRISATROCollection;

    using System.Security.Permissions;

    [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
    internal sealed class FactoryPlugInProcessor : IOxFactoryPlugInProcessor {
        #region IOxFactoryPlugInProcessor Members
        public IOxPlugInProcessor NewPlugInProcessor(IOxPlugIn plugIn) {
            IOxPlugInServices service = plugIn.Id.Service;

            // An OxPlugInProcessorHandlerAttribute on the plug-in's metadata serves as the factory
            // itself; the service's default factory is used only when that attribute is absent.
            IOxFactoryPlugInProcessorHandler factory = StandardAttributeUtils.GetCustomAttributesNotAllowMultiple<OxPlugInProcessorHandlerAttribute, ICustomAttributeProvider>(plugIn.Info.Id.MetaData, false);
            if (factory == null) {
                factory = service.FactoryPlugInProcessorHandler;
            }

            IOxPlugInProcessorHandler handler = factory.NewPlugInProcessorHandler(plugIn);

            return new OxPlugInProcessing(plugIn, handler);
        }
        #endregion
    }

}
