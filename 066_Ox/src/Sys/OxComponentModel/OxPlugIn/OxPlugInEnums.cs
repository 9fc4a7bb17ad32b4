// Written from the callers in this part (the original file is missing): the kinds and delegates
// of the plug-ins.
using System;
using Ox.Framework.Sys.Module;

namespace Ox.Sys.OxComponentModel.OxPlugIn
{
    /// <summary>Where the plug-ins are searched.</summary>
    public enum OxPlugInExecutionMode
    {
        AllDirectories = 0,
        DirectoryApp = 1,
        DirectoryTemp = 2,
        ApplicationData = 3,
        CommonApplicationData = 4,
        Other = 5,
    }

    /// <summary>Which configuration file a plug-in domain uses.</summary>
    public enum OxPlugInConfFileMode
    {
        None = 0,
        PriorityPlugIn = 1,
    }

    /// <summary>How a plug-in is isolated from the application.</summary>
    public enum OxIsolationMode
    {
        None = 0,
        AppDomain = 1,
    }

    /// <summary>The kinds of module (PRISATRODllType values) whose assemblies are dependencies.</summary>
    [Flags]
    public enum OxDependentDllType
    {
        Default = PRISATRODllType.Kernel | PRISATRODllType.RemoteContract | PRISATRODllType.Contract | PRISATRODllType.Driver,
    }

    public static class OxDependentDllTypeExtensions
    {
        /// <summary>Whether the module kind is one of the kinds.</summary>
        public static bool IN(this OxDependentDllType kinds, PRISATRODllType dllType)
        {
            return dllType != PRISATRODllType.Unknow && ((int)kinds & (int)dllType) == (int)dllType;
        }
    }

    public delegate void NewInstancePlugInHandler(object sender, IOxNewInstancePlugInArg args);

    public delegate void CommandIdNodeHandler(object sender, IOxCommandIdNodeArgs args);
}
