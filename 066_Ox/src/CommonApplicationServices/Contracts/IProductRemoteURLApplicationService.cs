/*
 * Web-service contract, exposed as ProductRemoteURLServices, whose one operation updates a
 * product's remote URL. It takes the caller's identity and an IProductRemoteURLEntity, and returns
 * an Int32 in IDataResult.
 */
using System;
using Ox.InternalConstants.Resources;
using Ox.Sys.OxSecurity;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.JalsaLio.Contracts.Rules;
using Ox.Sys.JalsaLio.Entity.Services;

namespace Ox.CommonApplicationServices.Contracts
{
    [MelneLinInfos(15, Name = "ProductRemoteURLServices")]
    [WSSOAPURL(typeof(_OxStaticProxySRProvider), null, "ProductRemoteURLServices")]
    [WSRESTURL(typeof(_OxStaticProxySRProvider), null, "ProductRemoteURLServices")]
    public interface IProductRemoteURLApplicationService : IApplicationService
    {
        [MelneLinMethodInfos(35011, 1, Name = "ProductRemoteURLUpdate")]
        IDataResult<Int32> ProductRemoteURLUpdate(IWSIdentity identity, IProductRemoteURLEntity productUrl);
    }
}
