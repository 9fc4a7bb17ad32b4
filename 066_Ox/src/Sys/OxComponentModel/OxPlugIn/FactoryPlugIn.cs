/*
 * Wraps given plug-in info in a new OxComponentPlugIn; the validator attribute on this class is
 * what ServicesPlugIn reads to obtain its plug-in type validator.
 */
namespace Ox.Sys.OxComponentModel.OxPlugIn {
    using Ox.Sys.ModelException;

    using Ox.Sys.OxComponentModel.OxValidator;

    using Ox.Framework.Sys.Utils;

    [OxValidatorPlugInType(typeof(ValidatorComponentPlugInType))]
    internal sealed class FactoryPlugIn : IOxFactoryPlugIn {
        public IOxPlugIn NewPlugIn(IOxPlugInInfo plugInInfo) {
            return new OxComponentPlugIn(plugInInfo);
        }
    }
}
