// Written from the callers in this part (the original file is missing): the proxy of IImageGalleryApplicationService.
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
    [OxRegistryApplicationService(typeof(IImageGalleryApplicationService))]
    sealed class ProxyImageGalleryService : BaseProxyApplicationService, IImageGalleryApplicationService
    {
        public IDataResult<IImageGalleryIdEntity> ImageImportFromUrl(IWSIdentity identity, IImageGalleryUrlEntity ImageGallery)
        {
            return DataResultService<ImageGalleryIdEntity>.CopyAndCast<ImageGalleryIdEntity, IImageGalleryIdEntity>(InnerURLServices.CallWebMethodService<DataResultService<ImageGalleryIdEntity>, IImageGalleryUrlEntity>(this, "ImageImportFromUrl", identity, ImageGallery));
        }

        public IDataResult<int> ImageImportFromStrBytes(IWSIdentity identity, IImageGalleryEntity ImageGallery)
        {
            return InnerURLServices.CallWebMethodService<DataResultService<int>, IImageGalleryEntity>(this, "ImageImportFromStrBytes", identity, ImageGallery);
        }

        public IDataResult<int> ImageDelete(IWSIdentity identity, IImageGalleryIdEntity ImageGallery)
        {
            return InnerURLServices.CallWebMethodService<DataResultService<int>, IImageGalleryIdEntity>(this, "ImageDelete", identity, ImageGallery);
        }
    }
}
