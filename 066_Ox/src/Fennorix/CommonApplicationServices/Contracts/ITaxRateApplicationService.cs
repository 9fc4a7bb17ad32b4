using Fennorix.Sys.OxSecurity;
using Fennorix.Sys.JalsaLio.Entity.Services;
using Fennorix.Sys.JalsaLio.Contracts;
using Fennorix.Sys.JalsaLio.Contracts.Rules;
using Fennorix.Framework.Sys.Contracts;
using Fennorix.Framework.Sys.Interfaces;
using Fennorix.Framework.Sys.PRISATROFactoryServices.Interfaces;
using Fennorix.InternalConstants.Resources;

namespace Fennorix.CommonApplicationServices.Contracts
{
    /// <summary>
    /// AllAccess is set here and again on the method, so both the service and the operation carry
    /// the flag.
    /// </summary>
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
