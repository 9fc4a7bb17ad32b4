/*
 * Creates OxAccountSetting objects from an existing setting, an ISO code or an identity. Each
 * overload forwards its argument to the matching constructor and adds no logic.
 */
using System;
using Ox.Sys.OxSecurity;
using Ox.Sys.JalsaLio.Contracts;

namespace Ox.Sys.JalsaLio.Entity
{
    [Serializable]
    internal sealed class AccountSettingFactory : AbstractEntityFactory<IAccountSetting>, IAccountSettingFactory
    {
        public IAccountSetting NewAccountSetting(IAccountSetting accountSetting)
        {
            return new OxAccountSetting(accountSetting);
        }

        public IAccountSetting NewAccountSetting(int isoCode)
        {
            return new OxAccountSetting(isoCode);
        }

        public IAccountSetting NewAccountSetting(IWSIdentity identity)
        {
            return new OxAccountSetting(identity);
        }
    }
}
