/*
 * Accepts a plug-in type only when it implements the processor handler contract from
 * OxPlugInHelper; otherwise it throws an exception naming both the contract and the rejected type.
 */
namespace Ox.Sys.OxComponentModel.OxPlugIn {
    using System;

    using Ox.Sys.ModelException;
    using Ox.Sys.OxComponentModel.OxValidator;

    using Ox.Framework.Sys.Utils;
    using Ox.Framework.Sys.PRISATROCollection;

    internal sealed class ValidatorComponentPlugInType : IOxValidatorPlugInType {
        #region IOxValidatorPlugInType Members
        public void Validate(Type typeOfPlugIn) {
            if (!ClassUtils.CheckInterface(typeOfPlugIn, OxPlugInHelper.PlugInProcessorHandlerContract, false)) {
                throw new OxInvalidProcessorHandlerException(OxPlugInHelper.PlugInProcessorHandlerContract.FullName + ", Inavlid Type : " + typeOfPlugIn.FullName);
            }
        }
        #endregion
    }
}
