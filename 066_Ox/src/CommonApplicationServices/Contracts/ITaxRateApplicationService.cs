/*
 * Service contract with a single method that lists tax rates and takes only the caller's
 * IWSIdentity. AllAccess is set to true on both the service attribute and the method attribute,
 * unlike the sales rep and shipping type services.
 */
using Ox.Sys.OxSecurity;
using Ox.Sys.JalsaLio.Entity.Services;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.JalsaLio.Contracts.Rules;
using Ox.Framework.Sys.Contracts;
using Ox.Framework.Sys.Interfaces;
using Ox.Framework.Sys.PRISATROFactoryServices.Interfaces;
using Ox.InternalConstants.Resources;

namespace Ox.CommonApplicationServices.Contracts
{
    [MelneLinInfos(15, Name = "TaxRateServices", AllAccess = true)]
    [WSSOAPURL(typeof(_OxStaticProxySRProvider), null, "TaxRateServices")]
    [WSRESTURL(typeof(_OxStaticProxySRProvider), null, "TaxRateServices")]
    public interface ITaxRateApplicationService :
        IApplicationService
    {
        [MelneLinMethodInfos(53010, 0,
            Name = "TaxRateGetList", AllAccess = true)]
        IDataResult<ITaxRateListEntity> TaxRateGetList(IWSIdentity identity);

    }
}
