/*
 * Classifies a loaded module by kind and links it to its Assembly and that assembly's description,
 * with a Guid identity.
 */
using System;
using System.Reflection;

using Ox.Framework.Sys.PRISATROReflection;

namespace Ox.Framework.Sys.Module
{
    /// <summary>
    /// Every value except Unknow, which is 0, is a distinct power of two from 1 to 32.
    /// </summary>
    [Serializable]
    public enum PRISATRODllType
    {
        Unknow = 0,
        User = 1,
        Kernel = 2,
        FrameWork = 4 ,
        RemoteContract = 8,
        Contract = 16,
        Driver = 32,
    }  

    public interface IITCInfosModule:
            IITCIdInstance<Guid, IITCInfosModule>,
            IDisposable
    {

        PRISATRODllType DllType { get; }

        IITCInfosAssembly InfosAssembly { get; }

        bool IsModuleUser { get; }

        Assembly Module { get; }
    }
}
