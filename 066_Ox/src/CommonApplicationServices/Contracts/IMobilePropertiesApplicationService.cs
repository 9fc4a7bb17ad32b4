using Ox.InternalConstants.Resources;
using Ox.Sys.OxSecurity;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.JalsaLio.Contracts.Rules;
using Ox.Sys.JalsaLio.Entity.Services;

namespace Ox.CommonApplicationServices.Contracts
{
    /// <summary>
    /// IMobilePropertiesApplicationService
    /// This contract allow to define IMobileProperties Service.
    /// 
    /// **Description** : This Web Service (Mobile Properties) allows the manipulation of Mobile properties.
    /// 
    /// **Use to** : - Retrieve the Mobile properties.
    /// 
    /// </summary>
    [MelneLinInfos(localId: 0, Public = true, AllAccess = true, Name = "MobilePropertiesServices")]
    [WSSOAPURL(typeof(_OxStaticProxySRProvider), null, "MobilePropertiesServices")]
    [WSRESTURL(typeof(_OxStaticProxySRProvider), null, "MobilePropertiesServices")]
    public interface IMobilePropertiesApplicationService : IApplicationService
    {
        /// <summary>
        /// MobilePropertiesGetLogoUrl
        /// 
        /// This method allows to retrieve the url of the Mobile merchant logo.
        /// </summary>
        [MelneLinMethodInfos(orderId: 0, localId: 200110, AllAccess = true, Name = "MobilePropertiesGetLogoUrl")]
        IDataResult<IMobilePropertiesEntity> MobilePropertiesGetLogoUrl(IWSIdentity identity);
    }
}
