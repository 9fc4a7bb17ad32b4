using System;
using Ox.Framework.Sys.PRISATROReflection;
using Ox.Framework.Sys.Interfaces;
using System.ComponentModel;
using System.Reflection;

namespace Ox.Framework.Sys.Module
{
    #region IITCFactoryInfosAssembly

    /// <summary>
    /// Builds assembly information either from a loaded assembly or from a type, presumably through
    /// that type's declaring assembly.
    /// </summary>
    public interface IITCFactoryInfosAssembly
    {
        IITCInfosAssembly NewInfosAssembly(Assembly assembly);
        IITCInfosAssembly NewInfosAssembly(Type type);
    }
    #endregion

    #region IITCInfosAssembly
    /// <summary>
    /// ExpandableObjectConverter lets a property grid unfold these members in place.
    /// </summary>
    [TypeConverter(typeof(ExpandableObjectConverter))]
    public interface IITCInfosAssembly :
        IITCIdInstance<Guid, IITCInfosAssembly>,
        IITCInfosFileAssembly,
        IDisposable
    {
        string FullNameAssembly { get; }
        string Company { get; }
        string Configuration { get; }
        string Copyright { get; }
        string Culture { get; }
        string Description { get; }
        string Resume { get; }
        string Product { get; }
        string Title { get; }
        string Trademark { get; }
        /// <summary>
        /// GetInfos looks up one entry by name; GetNamesInfo lists the names that GetInfos accepts.
        /// </summary>
        string GetInfos(string infoName);
        string[] GetNamesInfo();
        string AssemblyVersion { get; }
    }
    #endregion

    #region IITCInfosFileAssembly
    /// <summary>
    /// The file-level details are split from IITCInfosAssembly so they can be exposed without the
    /// attribute metadata.
    /// </summary>
    [TypeConverter(typeof(ExpandableObjectConverter))]
    public interface IITCInfosFileAssembly
    {
        string FileVersion { get; }
        string SignificantVersion { get; }
        string CodeBase { get; }
        string AssemblyName { get; }
        bool IsLoad { get; }
    }
    #endregion
}
