// Written from the callers in this part (the original file is missing): the proxy of IImagesListApplicationService.
// Each operation posts its entity to the web method of the same name (InnerURLServices) and reads
// the answer into the entity classes of the contract.
using System;
using Ox.CommonApplicationServices;
using Ox.CommonApplicationServices.Contracts;
using Ox.ProxyApplicationServices.Configuration;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.JalsaLio.Entity;
using Ox.Sys.OxSecurity;

namespace Ox.ProxyApplicationServices.Services
{
    [OxRegistryApplicationService(typeof(IImagesListApplicationService))]
    sealed class ProxyImagesListService : BaseProxyApplicationService, IImagesListApplicationService
    {
        public IDataResult<int> ImagesListDelete(IWSIdentity identity, IImagesListIdEntity ImagesListId)
        {
            return InnerURLServices.CallWebMethodService<DataResultService<int>, IImagesListIdEntity>(this, "ImagesListDelete", identity, ImagesListId);
        }

        public IDataResult<int> ImagesListAdd(IWSIdentity identity, IImagesListEntity ImagesList)
        {
            return InnerURLServices.CallWebMethodService<DataResultService<int>, IImagesListEntity>(this, "ImagesListAdd", identity, ImagesList);
        }
    }
}
