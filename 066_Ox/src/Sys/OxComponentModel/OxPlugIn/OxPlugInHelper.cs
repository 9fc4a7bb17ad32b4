/*
 * Static registry of the contract interface types used by plug-in code and of two shared service
 * objects. The static constructor fills every field once per AppDomain before first use, so all
 * callers see the same ServicesPlugIn and BuilderPlugInServices instances.
 * OxCommandIdAttribute.Services returns this PlugInServices by default. If either service
 * constructor throws, the type fails to initialise and every later access raises
 * TypeInitializationException.
 */
using Ox.Sys.ModelException;

namespace Ox.Sys.OxComponentModel.OxPlugIn
{
    public static class OxPlugInHelper
    {
        #region Readonly
        static readonly System.Type _FactoryCommandIdContract;
        static readonly System.Type _FactoryFactoryPlugInInfoContract;
        static readonly System.Type _FactoryPlugInContract;
        static readonly System.Type _PlugInContract;
        static readonly System.Type _BuilderPlugInContract;
        static readonly System.Type _FacadePlugInConract;
        static readonly System.Type _ValidatorPlugInTypeContract;
        static readonly System.Type _PlugInProcessorHandlerContract;
        /// <summary>
        /// Created in the static constructor and never replaced, since the fields are readonly; any
        /// state inside these objects is shared by every caller in the AppDomain.
        /// </summary>
        static readonly IOxPlugInServices services;
        static readonly IOxBuilderPlugInServices builderServices;
        #endregion

        static OxPlugInHelper()
        {
            _FactoryCommandIdContract = typeof(IOxFactoryCommandId);
            _FactoryFactoryPlugInInfoContract = typeof(IOxFactoryPlugInInfo);
            _FactoryPlugInContract = typeof(IOxFactoryPlugIn);
            _PlugInContract = typeof(IOxPlugIn);
            // BuilderPlugInContract holds the builder-services interface and FacadePlugInConract
            // the plug-in services interface, matching the types of the two service fields.
            _BuilderPlugInContract = typeof(IOxBuilderPlugInServices);
            _FacadePlugInConract = typeof(IOxPlugInServices);
            _ValidatorPlugInTypeContract = typeof(IOxValidatorPlugInType);
            _PlugInProcessorHandlerContract = typeof(IOxPlugInProcessorHandler);
            services = new ServicesPlugIn();
            builderServices = new BuilderPlugInServices();
        }

        public static IOxBuilderPlugInServices BuilderServices
        {
            get { return builderServices; }
        }

        public static IOxPlugInServices PlugInServices
        {
            get { return services; }
        }

        public static System.Type PlugInProcessorHandlerContract
        {
            get { return _PlugInProcessorHandlerContract; }
        }

        public static System.Type ValidatorPlugInTypeContract
        {
            get { return _ValidatorPlugInTypeContract; }
        }

        public static System.Type FacadePlugInConract
        {
            get { return _FacadePlugInConract; }
        }

        public static System.Type BuilderPlugInContract
        {
            get { return _BuilderPlugInContract; }
        }

        public static System.Type PlugInContract
        {
            get { return _PlugInContract; }
        }

        public static System.Type FactoryPlugInContract
        {
            get { return _FactoryPlugInContract; }
        }

        public static System.Type FactoryCommandIdContract
        {
            get { return _FactoryCommandIdContract; }
        }

        public static System.Type FactoryFactoryPlugInInfoContract
        {
            get { return _FactoryFactoryPlugInInfoContract; }
        }
    }

}
