/*
 * Default service set for plug-ins, exposing one shared instance of each factory, the assembly
 * scanner and the plug-in type validator. All of them live in static read-only fields, so every
 * ServicesPlugIn instance hands out the same objects. FactoryCommandId and FactoryPlugInInfo are
 * virtual, so a subclass can replace those two while keeping the rest.
 */
namespace Ox.Sys.OxComponentModel.OxPlugIn {

    using System;

    using Ox.Framework.Sys.Utils;
    using Ox.Framework.Sys.ComposantModel;

    using System.Security.Permissions;

    [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
    internal class ServicesPlugIn : IOxPlugInServices {
        /// <summary>
        /// Shared by every instance; none of the factory classes defined in these files has fields
        /// of its own.
        /// </summary>
        private static readonly IOxFactoryCommandId _FactoryCommanId = new FactoryCommandId();

        private static readonly IOxFactoryPlugInInfo _FactoryPlugInInfo = new FactoryPlugInInfo();

        private static readonly IOxBuilderPlugInServices _BuilderPlugIn = new BuilderPlugInServices();

        private static readonly IOxFactoryPlugInActionInfo _FactoryPlugInActionInfo = new FactoryPlugInActionInfo();

        private static readonly IOxFactoryPlugInProcessor _FactoryPlugInProcessor = new FactoryPlugInProcessor();

        private static readonly IOxFactoryPlugIn _FactoryPlugIn = new FactoryPlugIn();

        private static readonly IOxFactoryPlugInProcessorHandler defaultFactoryPlugInProcessorHandler = new FactoryPlugInProcessorHandler();

        private static readonly IOxFactoryTreeCommandId _FactoryTreeCommandId = new FactoryTreeCommandId();

        private static readonly IOxFactoryCommandIdInfo _FactoryCommandIdInfo = new FactoryCommandIdInfo();

        /// <summary>
        /// Static initializers run in textual order, so _FactoryPlugIn is set before GetValidator
        /// reads its type; moving this field above _FactoryPlugIn would make that read throw inside
        /// the type initializer.
        /// </summary>
        private static readonly IOxValidatorPlugInType _ValidatorPlugInType = GetValidator();

        private static IOxValidatorPlugInType GetValidator() {
            // The validator is the OxValidatorPlugInTypeAttribute placed on the FactoryPlugIn
            // class, which names ValidatorComponentPlugInType; removing that attribute would leave
            // this field null.
            return StandardAttributeUtils.GetCustomAttributesNotAllowMultiple<OxValidatorPlugInTypeAttribute, Type>(_FactoryPlugIn.GetType(), false);
        }


        public IOxFactoryTreeCommandId FactoryTreeCommandId {
            get {
                return _FactoryTreeCommandId;
            }
        }

        public IOxFactoryPlugIn FactoryPlugIn {
            get {
                return _FactoryPlugIn;
            }
        }

        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        public ServicesPlugIn() {

        }

        public IOxBuilderPlugInServices BuilderPlugInServices {
            get {
                return _BuilderPlugIn;
            }
        }

        public virtual IOxFactoryCommandId FactoryCommandId {
            get {
                return _FactoryCommanId;
            }
        }

        public IOxFactoryPlugInActionInfo FactoryPlugInActionInfo {
            get {
                return _FactoryPlugInActionInfo;
            }
        }

        public virtual IOxFactoryPlugInInfo FactoryPlugInInfo {
            get {
                return _FactoryPlugInInfo;
            }
        }

        /// <summary>
        /// Shortcut to the shared builder's GetPlugInfo, so it also returns null for an assembly
        /// with no plug-in attributes.
        /// </summary>
        public IOxPlugInInfo[] GetPlugInfo(System.Reflection.Assembly plugInAssembly) {
            return _BuilderPlugIn.GetPlugInfo(plugInAssembly);
        }

        public IOxFactoryPlugInProcessor FactoryProcessor {
            get {
                return _FactoryPlugInProcessor;
            }
        }

        public IOxFactoryPlugInProcessorHandler FactoryPlugInProcessorHandler {
            get {
                // Fallback used by FactoryPlugInProcessor when a plug-in's metadata carries no
                // handler factory attribute of its own.
                return defaultFactoryPlugInProcessorHandler;
            }
        }

        public IOxFactoryCommandIdInfo FactoryCommandIdInfo {
            get {
                return _FactoryCommandIdInfo;
            }
        }

        public IOxValidatorPlugInType ValidatorPlugInType {
            get {
                return _ValidatorPlugInType;
            }
        }
    }
}
