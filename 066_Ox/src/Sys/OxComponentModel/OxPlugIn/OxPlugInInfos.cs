// Written from the callers in this part (the original file is missing): the information of an
// action and of the loader of a plug-in, and the attributes that describe them.
using System;
using System.ComponentModel;

namespace Ox.Sys.OxComponentModel.OxPlugIn
{
    /// <summary>An action of a plug-in, known by its command id.</summary>
    [Serializable]
    public sealed class OxPlugInActionInfo : OxCommandIdInfo, IOxPlugInActionInfo
    {
        public OxPlugInActionInfo(IOxCommandId commandId, bool ignore)
            : base(commandId, ignore)
        {
        }
    }

    /// <summary>How the loader of a plug-in runs it.</summary>
    [Serializable]
    public sealed class OxPlugInLoaderInfo : OxCommandIdInfo, IOxPlugInLoaderInfo
    {
        public OxPlugInLoaderInfo(IOxCommandId commandId)
            : base(commandId, false)
        {
        }

        public OxPlugInConfFileMode ConfFileMode { get; set; }
        public OxPlugInExecutionMode ExecutionMode { get; set; }
        public OxPlugInExecutionMode CurrentExecutionMode { get; set; }
        public bool InheritsMandatoryConf { get; set; }
        public OxIsolationMode IsolationMode { get; set; }
        public bool SharingMandatoryWSIdentity { get; set; }
        public bool AllowSharingWSIdentity { get; set; }
    }

    /// <summary>The factory of the processor handlers of the marked plug-in.</summary>
    [AttributeUsage(AttributeTargets.Class | AttributeTargets.Assembly, AllowMultiple = false, Inherited = false)]
    public sealed class OxPlugInProcessorHandlerAttribute : OxBaseAttribute, IOxFactoryPlugInProcessorHandler
    {
        private readonly Type typeOfHandler;

        public OxPlugInProcessorHandlerAttribute(Type typeOfHandler)
        {
            if (typeOfHandler == null || !typeof(IOxPlugInProcessorHandler).IsAssignableFrom(typeOfHandler))
                throw new Ox.Sys.ModelException.OxArgumentException("typeOfHandler");
            this.typeOfHandler = typeOfHandler;
        }

        public Type TypeOfHandler
        {
            get { return typeOfHandler; }
        }

        public IOxPlugInProcessorHandler NewPlugInProcessorHandler(IOxPlugIn plugIn)
        {
            return (IOxPlugInProcessorHandler)Ox.Framework.Sys.Utils.TypeUtils.CreateInstanceWithReflectionPermission(typeOfHandler);
        }
    }

    /// <summary>Sorts the actions of a plug-in.</summary>
    public interface IOxPlugInActionInfoSortBy
    {
        int Compare(IOxPlugInActionInfo x, IOxPlugInActionInfo y);
    }
}
