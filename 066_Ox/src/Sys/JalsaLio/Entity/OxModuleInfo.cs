using System;
using System.Security.Permissions;
using System.Xml.Serialization;



using Ox.Sys.JalsaLio.Entity;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Framework.Sys;
using Ox.Framework.Sys.PRISATROReflection;
using Ox.Framework.Sys.Interfaces;

namespace Ox.Sys.JalsaLio.Entity
{
  /// <summary>
  /// Classe contenant les infos des Modules
  /// </summary>

  [Serializable]
  [XmlRoot("ModuleInfo")]
  public sealed class OxModuleInfo : AbstractIdentifInstance<string, _IOxModuleInfo>,  _IOxModuleInfo, IOxModuleInfo
  {    
    private int? v;
    
    public OxModuleInfo()
    {
    }

    public OxModuleInfo(string code): base(code)
    {
    }

    public Int32? OxId
    {
#if !NETCF_1 
      [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
#endif
      set
      {
        v = value;
      }

      get
      {
        return v;
      }
    }

    public string Code
    {
#if !NETCF_1 
      [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
#endif
      set
      {
        SetId(value);
      }
      get
      {
        return Id;
      }
    }


    #region override

    protected override int DoCompareTo(string other)
    {
      return this.Id.CompareTo(other);
    }


    protected override bool DoEquals(string other)
    {
      return this.Id.Equals(other);
    }


    protected override int DoGetHashCode()
    {
      return this.Id.GetHashCode();
    }


    protected override string DoToString()
    {
      return this.Id.ToString();
    }

    #endregion

    #region IOxModuleInfo Membres

    public IOxModuleInfo Copy(bool copyId)
    {
      OxModuleInfo rez=new OxModuleInfo();
      if (copyId) rez.Code = Code;
      return rez;
    }

    public IOxModuleInfo Copy()
    {
      return this.Copy(true);
    }

    #endregion

    #region ICloneable Membres

    public object Clone()
    {
      return Copy(true);
    }

    #endregion


    #region IOxModuleInfoBase Membres


    public new Object Clone(bool copyId)
    {
      return Copy(copyId);
    }

    #endregion
  }
}
