/*
 * Declares the web-service contract for updating product characteristics. Its one operation takes
 * the caller's identity and a characteristics entity, and returns an Int32 wrapped in IDataResult.
 */
using System;
using Ox.InternalConstants.Resources;
using Ox.Sys.OxSecurity;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.JalsaLio.Contracts.Rules;
using Ox.Sys.JalsaLio.Entity.Services;

namespace Ox.CommonApplicationServices.Contracts
{
    [MelneLinInfos(15, Name = "ProductCharacteristicServices", Public = true)]
    [WSSOAPURL(typeof(_OxStaticProxySRProvider), null, "ProductCharacteristicServices")]
    [WSRESTURL(typeof(_OxStaticProxySRProvider), null, "ProductCharacteristicServices")]
    public interface IProductCharacteristicsApplicationService : IApplicationService
    {
        /// <summary>
        /// The identity comes first, as it does in every operation of these service contracts.
        /// </summary>
        [MelneLinMethodInfos(31011, 2, Name = "ProductCharacteristicsUpdate")]
        IDataResult<Int32> ProductCharacteristicsUpdate(IWSIdentity identity, ICharacteristicsEntity characteristics);
    }
}
