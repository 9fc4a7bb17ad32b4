/*
 * Resolves a name and a data version for assemblies, classes and interfaces from optional
 * attributes, falling back to defaults. MetaDataUtils.GetMetadataName first looks for a
 * MetadataNameProviderAttribute and uses the provider it builds; otherwise it uses the shared
 * DefaultMetadataNameProvider. That default honours MetadataNameAttribute before the full name of
 * the type or assembly. GetDataVersion reads DataVersionAttribute and, when it is absent, returns
 * a default the caller chose: null, or the version of an assembly. DefaultAssemblyDataVersion
 * wraps an assembly's version in a new DataVersionAttribute.
 */
using System;

using Ox.Framework.Sys.Interfaces;
using Ox.Framework.Sys.SRAttribut;
using Ox.Sys.JalsaLio.Entity;
using Ox.Framework.Sys.AOP;
using System.Reflection;
using Ox.Framework.Sys.PRISATROFactoryServices;
using Ox.Framework.Sys.SyncClasse;
using Ox.Framework.Sys.Utils;
using Ox.Framework.Sys.Exceptions;
using Ox.Framework.Sys.TCModel;


namespace Ox.Framework.Sys
{
  [AttributeUsage(
    AttributeTargets.Assembly |
    AttributeTargets.Class |
    AttributeTargets.Interface, AllowMultiple = false, Inherited = false
  )]
  public sealed class DataVersionAttribute : PRISATROBaseAttribute
  {
    private readonly Version version;

    public Version Version
    {
      get { return version; }
    }

    /// <summary>
    /// Internal, so only this assembly can build the attribute from an existing Version, as
    /// DefaultAssemblyDataVersion does.
    /// </summary>
    internal DataVersionAttribute(Version version)
    {
      this.version = version;
    }

    public DataVersionAttribute(string version)
    {
      this.version=new Version(version);
    }

  }

  internal sealed class DefaultMetadataNameProvider:PRISATROObject, IMetadataNameProvider
  {

    #region IMetadataNameProvider Members

    /// <summary>
    /// Precedence is an explicit MetadataNameAttribute, then Type.FullName, then Assembly.FullName.
    /// Any other attribute provider, such as a MethodInfo, is rejected with an invalid cast
    /// exception.
    /// </summary>
    public string GetMetadataName(ICustomAttributeProvider metaData)
    {
      MetadataNameAttribute tmp=StandardAttributeUtils.GetCustomAttributesNotAllowMultiple<MetadataNameAttribute,ICustomAttributeProvider>(metaData);

      if (tmp!=null)
        return tmp.DataName;

      if (metaData is Type)
        return ((Type)metaData).FullName;

      if (metaData is Assembly)
        return ((Assembly)metaData).FullName;

      throw new PRISATROInvalidCastException("Not meta data definition : " + metaData.GetType().FullName);
    }

    #endregion
  }


  [AttributeUsage(
    AttributeTargets.Assembly | 
    AttributeTargets.Class | 
    AttributeTargets.Interface, AllowMultiple = false, Inherited=false
  )]
  public sealed class MetadataNameAttribute:PRISATROBaseAttribute
  {
    private readonly string dataName;

    public string DataName
    {
      get { return dataName; }
    }

    public MetadataNameAttribute(string dataName)
    {
      this.dataName=dataName;
    }

  }

  [AttributeUsage(
    AttributeTargets.Assembly |
    AttributeTargets.Class |
    AttributeTargets.Interface, AllowMultiple = false, Inherited=false)]
  public sealed class MetadataNameProviderAttribute : PRISATROAbstractFactoryAttribute
  {

    private readonly Type _MetadataNameProviderContract = typeof(IMetadataNameProvider);

    internal IMetadataNameProvider GetMetadataNameProvider()
    {
      return (IMetadataNameProvider)NewInstance();
    }

        

    public Type MetadataNameProviderContract
    {
      get{ return _MetadataNameProviderContract;}
    }

    #region T_TCustomAttrFactory Membres
    
    public MetadataNameProviderAttribute(string fullNameType, bool ignoreCase)
      : base(fullNameType, ignoreCase) { }

    public MetadataNameProviderAttribute(Type typeOfMetadataNameProvider)
      : base(typeOfMetadataNameProvider) { }

    /// <summary>
    /// Returns the same contract as MetadataNameProviderContract; GetMetadataNameProvider casts the
    /// result of NewInstance to that interface.
    /// </summary>
    public override Type ContratManufacturedInstance
    {
      get {return _MetadataNameProviderContract; }
    }
    #endregion
  }


  public static class MetaDataUtils
  {
    private static readonly IMetadataNameProvider defaultProvider;


    static MetaDataUtils()
    {
      defaultProvider=new DefaultMetadataNameProvider();
    }

    public static IMetadataNameProvider DefaultProvider
    {
      get { return defaultProvider; }
    }


    public static string GetMetadataName(ICustomAttributeProvider metaData)
    {
      MetadataNameProviderAttribute tmp = StandardAttributeUtils.GetCustomAttributesNotAllowMultiple<MetadataNameProviderAttribute, ICustomAttributeProvider>(metaData);
      
      // A provider built from the attribute is disposed right after a single lookup, while the
      // shared default provider is not disposed here.
      if (tmp != null)
        using (IMetadataNameProvider provider = tmp.GetMetadataNameProvider())
          return provider.GetMetadataName(metaData);
        else
          return defaultProvider.GetMetadataName(metaData);
    }




    /// <summary>
    /// With defaultAssemblyVersion true, a missing DataVersionAttribute falls back to the version
    /// of the assembly itself or of the type's assembly; with false, the fallback is null.
    /// Providers that are neither Assembly nor Type throw only in the true case.
    /// </summary>
    public static Version GetDataVersion(ICustomAttributeProvider provider, bool defaultAssemblyVersion)
    {
      if (defaultAssemblyVersion)
      {
        if (provider is Assembly)
          return GetDataVersion(provider, (Assembly)provider);

        if (provider is Type)
          return GetDataVersion(provider, ((Type)provider).Assembly);

        throw new PRISATROArgumentException("provider not Assembly or TypeOf");
      
      }
      else
        return GetDataVersion(provider, (Version)null);

    }

    public static Version GetDataVersion(ICustomAttributeProvider provider, Assembly defaultVersion)
    {
      return GetDataVersion(provider, StandardAttributeUtils.GetAssemblyVersion(defaultVersion));
    }


    public static Version GetDataVersion(ICustomAttributeProvider provider, Version defaultVersion)
    {
      // Example: a type marked [DataVersion("2.1")] yields 2.1 whatever default is given; without
      // the attribute, the default is returned unchanged, possibly null.
      DataVersionAttribute tmp = StandardAttributeUtils.GetCustomAttributesNotAllowMultiple<DataVersionAttribute, ICustomAttributeProvider>(provider, false);

      if (tmp != null)
        return tmp.Version;
      else
        return defaultVersion;
    }


    /// <summary>
    /// Builds a new attribute carrying the entry assembly's version, rather than reading one.
    /// </summary>
    public static DataVersionAttribute DefaultEntryAssemblyDataVersion()
    {
      return DefaultAssemblyDataVersion(AssemblyUtils.GetEntryAssembly());
    }


    public static DataVersionAttribute DefaultAssemblyDataVersion(Assembly assembly)
    {
      return new DataVersionAttribute(StandardAttributeUtils.GetAssemblyVersion(assembly));
    }

    public static DataVersionAttribute DefaultAssemblyDataVersion(Type typeOf)
    {
      return DefaultAssemblyDataVersion(typeOf.Assembly);
    }

 
  }
}
