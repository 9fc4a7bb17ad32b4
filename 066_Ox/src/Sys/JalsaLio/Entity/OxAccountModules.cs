using System;
using System.Collections.Generic;
using System.Reflection;
using System.Xml.Serialization;



using Ox.Sys.OxSecurity;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.JalsaLio.Entity;
using Ox.Framework.Sys.PRISATROFactoryServices;
using Ox.Framework.Sys.PRISATROFactoryServices.Interfaces;
using Ox.Framework.Sys.PRISATROCollection.PRISATROGeneric;
using Ox.Framework.Sys.PRISATROCollection.PRISATROLinkList.PRISATROGenericLinkList;
#if NETCF_1
using Metadata=Ox.Sys.JalsaLio.EntitySecurity.CompatibilityCF;
#endif



namespace Ox.Sys.JalsaLio.Entity
{
  [Serializable]
  [XmlRoot("AccountModules")]
  public sealed class OxAccountModules:AbstractWSDataContext,IOxAccountModules
  {
    private static readonly Type key=typeof(IOxAccountModules);
    [NonSerialized]
    private string serviceName;


    private PRISATROInterfaceList<OxModuleInfo,IOxModuleInfo> modules;


    protected override void ExpliciteDispose()
    {
      try
      {
        modules.Dispose();
        modules = null;
      }
      finally
      {
        base.ExpliciteDispose();
      }
    }

    private void Init(string serviceName)
    {
      modules = new PRISATROInterfaceList<OxModuleInfo,IOxModuleInfo>();
      this.serviceName=serviceName;
    }

    private void Init(IITCInfosElement serviceInfo)
    {
      if (serviceInfo!=null)
      {
        Init(serviceInfo.Name);
      }
      else
        Init((string)null);
    }

    [NonSerialized]
    private object syncRoot=new object();

    public OxAccountModules(IWSIdentity identity, params IOxModuleInfo[] modules):base(identity, key)
    {
      Init((string)null);
      this.modules.AddRangeIT(modules);
    }

    public OxAccountModules()
      : base(WSIdentityHelper.NotAuthorizedWSIdentity, key)
    {
      Init((string)null);
    }

    public OxAccountModules(IWSIdentity identity)
      : base(identity, key)
    {
      Init((string)null);
    }

    public OxAccountModules(IWSIdentity identity, IITCInfosElement serviceInfo)
      : base(identity, key)
    {
      Init(serviceInfo);
    }

    public IOxModuleInfo Find(string id)
    {
      return modules.Find(id);
    }

    public bool Contains(string id)
    {
      return modules.Contains(id);
    }

    public override void Refresh()
    {
      if (serviceName!=null)
      {
        modules.Clear();
        using (IOxAccountModules local = ((IOxModuleInfoServices)PRISATROProviderFactoryServices.Service(serviceName)).ModulesGet(Identity))
        {
          modules.AddRangeIT(local.ToArray());
          local.Clear(false);
        }

      }
    }

    [XmlIgnore]
    public override object SyncRoot
    {
      get
      {
        return syncRoot;
      }
    }

    [XmlIgnore]
    public override bool IsSynchronized
    {
      get
      {
        return false;
      }
    }

    [XmlArray("Modules")]
    [XmlArrayItem("Module",typeof(OxModuleInfo))]
    public OxModuleInfo[] Modules
    {
      get
      {
        return modules.ToArray();
      }
      set
      { 
        this.modules.AddRange(value);
      }
    }

    public void  AddModule(params  OxModuleInfo[] modules)
    {
      this.modules.AddRange(modules);
    }

    #region IOxModuleInfoServices

    IOxModuleInfo[] IOxAccountModules.Modules
    {
      get { return this.modules.ToArrayIT(); }
    }

    [XmlIgnore]
    public bool IsEmpty
    {
      get { return this.modules.IsEmpty; }
    }

    public bool Extract(OxModuleInfo item)
    {
      return this.modules.Extract(item);
    }

    public void Clear(bool disposeAll)
    {
      this.modules.Clear(disposeAll);
    }

    public OxModuleInfo[] ToArray()
    { 
      return this.modules.ToArray();
    }

    public bool Extract(IOxModuleInfo item)
    {
      return this.modules.ExtractIT(item);
    }

    IOxModuleInfo[] IITCMethodList<IOxModuleInfo>.ToArray()
    {
      return this.modules.ToArrayIT();
    }

    #endregion



  }


  public static class OxAccountModulesHelper
  {
    public static IOxAccountModules Empty(IWSIdentity identity)
    {
      return new OxAccountModules(identity);
    }
  }

}
