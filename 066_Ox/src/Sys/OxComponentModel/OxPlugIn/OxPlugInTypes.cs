// Written from the callers in this part (the original file is missing): the contracts and
// small types of this namespace that the code uses.

using Ox.Framework.Sys;
using Ox.Framework.Sys.PRISATROReflection;
using Ox.Framework.Sys.RegisterClasse.Classes;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.OxSecurity;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using System.Net;
using System.Reflection;

namespace Ox.Sys.OxComponentModel.OxPlugIn
{
    public interface IOxAssemblyDependentInfo
    {
        SignificantVersion CompareMode { get; }
        string AssemblyName { get; }
        AssemblyDependentCheckMode CheckMode { get; set; }
        string SignificantVersion { get; }
    }

    public interface IOxBuilderPlugInServices
    {
        IOxPlugInInfo[] GetPlugInfo(Assembly plugInAssembly);
        IOxCommandIdInfo[] GetRootMenuGroup(Assembly plugInAssembly);
    }

    public interface IOxCommandId : IITCIdInstance<Guid, IOxCommandId>
    {
        ICustomAttributeProvider MetaData { get; }
        Guid MenuGroup { get; }
    }

    public interface IOxCommandIdInfo : IITCIdInstance<IOxCommandId, IOxCommandIdInfo>
    {
        IOxCommandId CommandId { get; }
        bool Ignore { get; }
        String Text { get; set; }
    }

    public interface IOxCommandIdNode : IITCIdInstance<IOxCommandIdInfo, IOxCommandIdNode>
    {
        IOxTreeCommandId Childs { get; }
        IOxCommandIdInfo Info { get; }
        IOxCommandIdNode Parent { get; set; }
        IOxTreeCommandId Root { get; }
    }

    public interface IOxCommandIdNodeArgs
    {
    }

    public interface IOxComponentPlugIn
    {
    }

    public interface IOxEventPlugInInfo
    {
    }

    public interface IOxEventTreeCommandId
    {
    }

    public interface IOxFactoryCommandId
    {
        IOxCommandId NewCommandId(IOxPlugInServices service, Guid uid, Guid menuGroup, ICustomAttributeProvider metaData);
        IOxCommandId NewEnmptyCommandId(IOxPlugInServices service, Guid menuGroup, ICustomAttributeProvider metaData);
    }

    public interface IOxFactoryCommandIdInfo
    {
        IOxCommandIdInfo NewEmptyCommandIdInfo(IOxPlugInServices service);
    }

    public interface IOxFactoryPlugIn
    {
        IOxPlugIn NewPlugIn(IOxPlugInInfo plugInInfo);
    }

    public interface IOxFactoryPlugInActionInfo
    {
        IOxPlugInActionInfo[] GetPlugInActionInfo(IOxPlugInServices service, ICustomAttributeProvider metaData);
    }

    public interface IOxFactoryPlugInInfo
    {
        IOxPlugInInfo NewPlugInInfo(IOxPlugInServices service, IOxCommandId cmdId);
    }

    public interface IOxFactoryPlugInProcessor
    {
        IOxPlugInProcessor NewPlugInProcessor(IOxPlugIn plugIn);
    }

    public interface IOxFactoryPlugInProcessorHandler
    {
        IOxPlugInProcessorHandler NewPlugInProcessorHandler(IOxPlugIn plugIn);
    }

    public interface IOxFactoryPluginLoader
    {
    }

    public interface IOxFactoryTreeCommandId
    {
        IOxTreeCommandId NewTreeCommandId(IOxPlugInServices service, IOxPlugInInfo[] plugins, IOxCommandIdInfo[] menuGroup);
        IOxTreeCommandId NewTreeCommandId(IOxCommandIdInfo commandIdInfo, IOxPlugInLoader loader, IOxCommandIdInfo[] additionnalMenuGroup);
    }

    public interface IOxManageSRTitle
    {
        IOxPlugInLoaderSetup Setup { get; }
        void Clear();
        string GetSRTitle(string cultureName);
        void AddSRTitle(string cultureName, string title);
        bool Remove(string cultureName);
        void SetSRTitle(string cultureName, string title);
    }

    public interface IOxNewInstancePlugInArg
    {
        IOxPlugIn Instance { get; }
    }

    public interface IOxPlugIn : IOxAppDomainComponent, IITCIdInstance<IOxPlugInInfo, IOxPlugIn>
    {
        IOxPlugInInfo Info { get; }
        IOxPlugInProcessor Processor { get; }
        event EventHandler OnFinalisation;
    }

    public interface IOxPlugInActionInfo : IOxCommandIdInfo
    {
    }

    public interface IOxPlugInActionNode : IOxCommandIdNode
    {
        IOxPlugInActionInfo ActionInfo { get; }
    }

    public interface IOxPlugInInfo : IOxCommandIdInfo
    {
        IOxPlugInActionInfo[] Actions { get; }
        bool AutoLoad { get; }
        IOxPlugIn NewInstancePlugIn();
        Type PlugInType { get; }
        IOxPlugInServices Service { get; }
        event NewInstancePlugInHandler OnNewInstancePlugIn;
    }

    public interface IOxPlugInLoader : IOxLoader
    {
        IOxCommandIdInfo[] DeclaredMenuGroup { get; }
        IOxPlugInInfo[] Plugins { get; }
        IOxPlugInServices Service { get; }
        IOxPlugIn CreateInstancePlugInOf(IOxIdentityAppDomain identity, IOxPlugInInfo info);
        IOxPlugIn GetInstance(Guid uid);
        bool PlugInIsLoad(Guid uid);
        IOxPlugIn GetInstance(IOxPlugInInfo info);
        bool PlugInIsLoad(IOxPlugInInfo info);
    }

    public interface IOxPlugInLoaderInfo : IOxCommandIdInfo
    {
    }

    public interface IOxPlugInLoaderSetup
    {
        IOxSRTitlePlugIn[] SRTitles { get; set; }
        bool AllowSharingAssembly { get; set; }
        string ApplicationName { get; set; }
        string ConfigurationFile { get; set; }
        string ConfigurationFileRoot { get; set; }
        bool Debug { get; set; }
        bool IsXCopySite { get; set; }
        bool SetIdentity { get; }
        bool ShadowCopyFiles { get; set; }
        bool SharingConfigFile { get; set; }
        bool SharingWSIdentity { get; set; }
        bool StartScheduler { get; set; }
        string Title { get; set; }
        string TypeOfConfManager { get; set; }
    }

    public interface IOxPlugInNode
    {
        IOxPlugInInfo PlugInInfo { get; }
    }

    public interface IOxPlugInProcessor : IOxAppDomainComponent, IITCIdInstance<IOxPlugIn, IOxPlugInProcessor>
    {
        IResult Processing(IOxPlugInActionInfo action);
        event EventHandler OnFinalisation;
    }

    public interface IOxPlugInProcessorHandler : IDisposable, IComponent, ISupportInitialize
    {
        bool IsDisposed { get; }
        void Initialization(IOxPlugInProcessor processor);
        void Finalization(IOxPlugInProcessor processor);
        IResult Processing(IOxPlugInActionInfo action);
    }

    public interface IOxPlugInServices
    {
        IOxFactoryCommandId FactoryCommandId { get; }
        IOxFactoryCommandIdInfo FactoryCommandIdInfo { get; }
        IOxFactoryPlugIn FactoryPlugIn { get; }
        IOxFactoryPlugInActionInfo FactoryPlugInActionInfo { get; }
        IOxFactoryPlugInInfo FactoryPlugInInfo { get; }
        IOxFactoryPlugInProcessorHandler FactoryPlugInProcessorHandler { get; }
        IOxFactoryTreeCommandId FactoryTreeCommandId { get; }
        IOxPlugInInfo[] GetPlugInfo(System.Reflection.Assembly plugInAssembly);
        IOxFactoryPlugInProcessor FactoryProcessor { get; }
    }

    public interface IOxProxyLoaderInformation
    {
        IOxCommandId GetIdAssembly(Assembly assembly);
        _IOxAddOnInformation GetInformation(Assembly assembly);
    }

    public interface IOxSRTitlePlugIn : IITCIdInstance<string, IOxSRTitlePlugIn>, ICloneable
    {
        IOxSRTitlePlugIn Copy();
        string Title { get; set; }
    }

    public interface IOxSettingAssembliesDependent
    {
        OxDependentDllType DependentDllType { get; set; }
        Nullable<SignificantVersion> CompareMode { get; }
    }

    public interface IOxTreeCommandId
    {
        IOxPlugInLoader Loader { get; }
        IOxCommandIdNode[] Nodes { get; }
        void AddNode(IOxCommandIdNode node);
        IOxPlugInServices Service { get; }
    }

    public interface IOxValidatorPlugInType
    {
        void Validate(Type typeOfPlugIn);
    }

    public interface IPluginService
    {
        void DeleteExportSettings(IWSIdentity identity);
        int GetTasksCount();
        bool WaitAndStopScheduler();
        void StopImmediateScheduler();
        void EnableScheduler();
    }

    public interface _IOxPlugInLoaderSetupReadOnly
    {
    }
}
