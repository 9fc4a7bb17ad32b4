/*
 * Assembly-level attribute whose summary text is a resource key that is resolved when it is read,
 * through a provider type. The constructor validates both arguments and the provider before
 * storing them. Each read of Resume then asks SRAttributeControler for the string.
 */
using System;
using System.Text;
using System.Resources;



using Ox.Framework.Sys.ComposantModel;
using Ox.Framework.Sys.Utils;

namespace Ox.Framework.Sys
{
  /// <summary>
  /// SRCustum attribut pour des valeurs sp ficq par assembly
  /// </summary>
  [AttributeUsage(AttributeTargets.Assembly, AllowMultiple = false)]
  public sealed class ITCSRAssemblyResumeAttribute : AssemblyResumeAttribute
  {
    private Type typeOfSRProvider;

    public Type TypeOfSRProvider
    {
      get { return typeOfSRProvider; }
    }

    public override string Resume
    {
      // The lookup runs on every read; nothing here caches the resolved text.
      get { return SRAttributeControler.GetString(typeOfSRProvider, ResumeValue); }
    }

    public ITCSRAssemblyResumeAttribute(string resourceName, Type srProvider)
    {
      if (srProvider == null)
        throw new PRISATROArgNullException("srProvider");

      if (STRUtils.IsNullOrEmpty(resourceName))
        throw new PRISATROArgNullException("resourceName");

      SRAttributeControler.CheckSRProvider(srProvider);

      typeOfSRProvider = srProvider;
      
      ResumeValue = resourceName;
    }
  }
}
