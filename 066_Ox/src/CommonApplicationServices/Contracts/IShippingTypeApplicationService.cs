/*
 * Read-only service contract for shipping types: fetch one or list all. Each method takes the
 * caller's IWSIdentity and returns an IDataResult. All three interface attributes carry the
 * ShippingTypeServices name.
 */
using Ox.Framework.Sys.Contracts;
using Ox.Framework.Sys.Interfaces;
using Ox.Framework.Sys.PRISATROFactoryServices.Interfaces;
using Ox.InternalConstants.Resources;
using Ox.Sys.OxSecurity;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.JalsaLio.Contracts.Rules;
using Ox.Sys.JalsaLio.Entity.Services;

namespace Ox.CommonApplicationServices.Contracts
{
    [MelneLinInfos(27, Name = "ShippingTypeServices")]
    [WSSOAPURL(typeof(_OxStaticProxySRProvider), null, "ShippingTypeServices")]
    [WSRESTURL(typeof(_OxStaticProxySRProvider), null, "ShippingTypeServices")]
    public interface IShippingTypeApplicationService :
        IApplicationService
    {
        /// <summary>
        /// Takes a whole shipping type entity as its query, because no separate id entity is
        /// declared for shipping types.
        /// </summary>
        [MelneLinMethodInfos(51010, 0,
            Name = "ShippingTypeGet")]
        IDataResult<IShippingTypeEntity> ShippingTypeGet(IWSIdentity identity, IShippingTypeEntity shippingTypeEntity);

        [MelneLinMethodInfos(51020, 0,
            Name = "ShippingTypeGetList")]
        IDataResult<IShippingTypeListEntity> ShippingTypeGetList(IWSIdentity identity);
    }
}
