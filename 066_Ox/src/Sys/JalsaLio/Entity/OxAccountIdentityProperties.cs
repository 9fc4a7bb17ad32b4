using System;
using System.Xml.Serialization;



using Ox.Sys.OxSecurity;
using Ox.Sys.JalsaLio.WSDictionnay;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.JalsaLio.Helpers;
using Ox.Sys.JalsaLio.Entity;
#if NETCF_1
using Metadata=Ox.Sys.JalsaLio.EntitySecurity.CompatibilityCF;
#endif



namespace Ox.Sys.JalsaLio.Entity
{
  [Serializable]
  [XmlRoot("AccountIdentityProperties")]
  public sealed  class OxAccountIdentityProperties:AbstractWSDataContext,IAccountIdentityProperties
  {
    private int accountId;
    private string siteName;
    private string isoLang;
    private int langId;
    
    private IAccountSetting setting;
    private  IOxAccessRights accessRights;

    [NonSerialized]
    private IMelneLinSecurityEnvironment wsEnvironment;


    protected sealed override void ExpliciteDispose()
    {
      try
      {
        if (accessRights != null) accessRights.Dispose();
        accessRights = null;

        if (setting != null) setting.Dispose();
        setting = null;
      }
      finally
      {
        base.ExpliciteDispose();
      }
    }

    [NonSerialized]
    private object syncRoot=new object();


    internal OxAccountIdentityProperties()
      : base(WSIdentityHelper.NotAuthorizedWSIdentity, typeof(IAccountIdentityProperties))
    { }

    internal OxAccountIdentityProperties(IWSIdentity identity)
      : this(EntitySecurityFactories.WSEnvironment, identity) { }

    internal OxAccountIdentityProperties(IAccountIdentityProperties accountProperties, IWSIdentity identity)
      : base(identity, typeof(IAccountIdentityProperties))
    {
      siteName = identity.SiteName;
      accountId = identity.AccountId;
      langId = identity.LangId;
      isoLang = identity.IsoLang;
      setting = EntitySecurityFactories.AccountSettingFactory.NewAccountSetting(identity);
      accessRights = EntitySecurityFactories.AccessRightsFactory.NewAccessRights(accountProperties.AccessRights);
    }


    internal OxAccountIdentityProperties(IMelneLinSecurityEnvironment wsEnvironment, IWSIdentity identity)
      : base(identity, typeof(IAccountIdentityProperties))
    {
      siteName = identity.SiteName;
      accountId = identity.AccountId;
      langId = identity.LangId;
      isoLang = identity.IsoLang;
      setting = EntitySecurityFactories.AccountSettingFactory.NewAccountSetting(identity);
      accessRights = EntitySecurityFactories.AccessRightsFactory.NewAccessRights(wsEnvironment,identity);
      this.wsEnvironment = wsEnvironment;
    }

    public string SiteName
    {
      get { return siteName; }
      set { siteName = value; }
    }
    public int AccountId
    {
      get { return accountId; }
      set { accountId = value; }
    }
    public int LangId
    {
      get { return langId; }
      set { langId = value; }
    }
    public string IsoLang
    {
      get { return isoLang; }
      set { isoLang = value; }
    }

    [XmlElement("AccessRights")]
    public OxAccessRights AccessRights
    {
      get { return (OxAccessRights)accessRights; }
      set { accessRights = value; }
    }

    [XmlElement("Setting")]
    public OxAccountSetting Setting
    {
      get { return (OxAccountSetting)setting; }
      set { setting = value; }
    }

    IOxAccessRights IAccountIdentityProperties.AccessRights
    {
      get { return accessRights; }
    }

    IAccountSetting IAccountIdentityProperties.Setting
    {
      get { return setting; }
    }

    public sealed override void Refresh()
    {
      if (wsEnvironment!=null)
      {
        this.accessRights.Dispose();
        accessRights = EntitySecurityFactories.AccessRightsFactory.NewAccessRights(wsEnvironment, Identity);
      }
    }

  



    #region IOxAccountIdentityProperties Membres


    [XmlIgnore]
    public override object SyncRoot
    {
      get { return syncRoot; }
    }

    [XmlIgnore]
    public override bool IsSynchronized
    {
      get { return false; }
    }

    #endregion





  }

}
