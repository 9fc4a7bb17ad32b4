/*
 * Serializable account currency settings holding a symbol, a name and an ISO code. Each
 * non-default constructor funnels into the integer constructor. That constructor copies all three
 * values from the currency info that CurrencyInfoHelper returns for the code.
 */
using System;
using System.Xml.Serialization;




using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.OxSecurity;
using Ox.Sys.JalsaLio.Helpers;
using Ox.Sys.JalsaLio.Entity;
using Ox.Framework.Sys.PRISATROFactoryServices;



namespace Ox.Sys.JalsaLio.Entity
{
  [Serializable]
  [XmlRoot("AccountSetting")]
  public sealed class OxAccountSetting : OxObject, IAccountSetting
  {
    internal OxAccountSetting()
    { }

    internal OxAccountSetting(IWSIdentity identity):this(identity.CurrencyCode)
    {
    }

    internal OxAccountSetting(IAccountSetting accountSetting):this(accountSetting.CurrencyCode)
    {
    }

    /// <summary>
    /// The stored code is taken from the returned info rather than from the argument, so it
    /// reflects whatever the helper resolves.
    /// </summary>
    internal OxAccountSetting(Int32 isoCode)
    {
      OxCurrencyInfo tmp=CurrencyInfoHelper.GetCurrencyInfo(isoCode);

            currencySymbol=tmp.Symbol;
            currencyName=tmp.Name;
            currencyCode=tmp.IsoCode;
    }


    private string currencySymbol;

    public string CurrencySymbol
    {
      get { return currencySymbol; }
      set { currencySymbol = value; }
    }

    private string currencyName;

    public string CurrencyName
    {
      get { return currencyName; }
      set { currencyName = value; }
    }

    private int currencyCode;

    public int CurrencyCode
    {
      get { return currencyCode; }
      set { currencyCode = value; }
    }

  }

}
