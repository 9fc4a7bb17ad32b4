/*
 * Web-service contract, exposed as ProductWebBlockServices, whose one operation updates a
 * product's web blocks from an IProductWebBlockEntity. It takes the caller's identity first and
 * returns an Int32 inside IDataResult.
 */
using System;
using Ox.InternalConstants.Resources;
using Ox.Sys.OxSecurity;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.JalsaLio.Contracts.Rules;
using Ox.Sys.JalsaLio.Entity.Services;

namespace Ox.CommonApplicationServices.Contracts
{
    [MelneLinInfos(15, Name = "ProductWebBlockServices")]
    [WSSOAPURL(typeof(_OxStaticProxySRProvider), null, "ProductWebBlockServices")]
    [WSRESTURL(typeof(_OxStaticProxySRProvider), null, "ProductWebBlockServices")]
    public interface IProductWebBlockApplicationService : IApplicationService
    {
        [MelneLinMethodInfos(33021, 1, Name = "ProductWebBlockUpdate")]
        IDataResult<Int32> ProductWebBlockUpdate(IWSIdentity identity, IProductWebBlockEntity productWebBlock);
    }
}
