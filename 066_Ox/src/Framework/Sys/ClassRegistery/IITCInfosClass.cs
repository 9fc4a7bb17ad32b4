// Written from the callers in this part (the original file is missing): the contract of a
// class registered in the class registry.
using System;
using Ox.Framework.Sys.Module;
using Ox.Framework.Sys.PRISATROReflection;

namespace Ox.Framework.Sys.ClassRegistery
{
    public interface IITCInfosClass : IITCIdInstance<string, IITCInfosClass>
    {
        string NameRef { get; }
        string Text { get; }
        string Description { get; }
        Type TypeClass { get; }
        bool IsGlobalRefClass { get; }
        IITCInfosModule InfosModule { get; }
        object NewInstance();
    }
}
