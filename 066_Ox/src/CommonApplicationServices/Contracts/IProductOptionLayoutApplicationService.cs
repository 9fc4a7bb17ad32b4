/*
 * Web-service contract for updating a product's option layout. Its one operation takes the
 * caller's identity and an IProductOptionLayoutEntity, and returns an Int32 in IDataResult. Unlike
 * the characteristics service, its MelneLinInfos sets no Public value.
 */
using System;
using Ox.InternalConstants.Resources;
using Ox.Sys.OxSecurity;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.JalsaLio.Contracts.Rules;
using Ox.Sys.JalsaLio.Entity.Services;

namespace Ox.CommonApplicationServices.Contracts
{
    [MelneLinInfos(15, Name = "ProductOptionLayoutService")]
    [WSSOAPURL(typeof(_OxStaticProxySRProvider), null, "ProductOptionLayoutService")]
    [WSRESTURL(typeof(_OxStaticProxySRProvider), null, "ProductOptionLayoutService")]
    public interface IProductOptionLayoutApplicationService : IApplicationService
    {
        [MelneLinMethodInfos(34011, 1, Name = "ProductOptionLayoutUpdate")]
        IDataResult<Int32> ProductOptionLayoutUpdate(IWSIdentity identity, IProductOptionLayoutEntity productOptionLayout);
    }
}
