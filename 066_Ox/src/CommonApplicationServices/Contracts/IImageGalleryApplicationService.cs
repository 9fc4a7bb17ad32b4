using Ox.InternalConstants.Resources;
using Ox.Sys.OxSecurity;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.JalsaLio.Contracts.Rules;
using Ox.Sys.JalsaLio.Entity.Services;

namespace Ox.CommonApplicationServices.Contracts
{

    /// <summary>
    /// IImageGalleryApplicationService.
    /// This contract defines IImageGalleryApplicationService.
    /// </summary>
    [MelneLinInfos(localId: 12, Name = "ImageGalleryServices")]
    [MelneLinVirtualMethod(localId: 20021, localName: "ImageImport")]
    [WSSOAPURL(typeof(_OxStaticProxySRProvider), null, "ImageGalleryServices")]
    [WSRESTURL(typeof(_OxStaticProxySRProvider), null, "ImageGalleryServices")]
    public interface IImageGalleryApplicationService : IApplicationService
    {
        /// <summary>
        /// ImageImportFromUrl
        /// Import an image from an url.
        /// </summary>
        /// <returns>Returns a IDataResult&lt;IImageGalleryIdEntity&gt;.</returns>
        [OxIdWSMethodInfos(1)]
        [MelneLinMethodInfos(orderId: 2, localId: 20031, MultiOxId = true, Name = "ImageImportFromUrl")]
        IDataResult<IImageGalleryIdEntity> ImageImportFromUrl(IWSIdentity identity, IImageGalleryUrlEntity ImageGallery);

        /// <summary>
        /// ImageImportFromStrBytes
        /// Import an image from string bytes directly.
        /// </summary>
        /// <returns>Returns a IDataResult.</returns>
        [OxIdWSMethodInfos(1)]
        [MelneLinMethodInfos(orderId: 2, localId: 20021, MultiOxId = true, Name = "ImageImportFromStrBytes")]
        IDataResult<int> ImageImportFromStrBytes(IWSIdentity identity, IImageGalleryEntity ImageGallery);

        /// <summary>
        /// ImageDelete
        /// Delete an image.
        /// </summary>
        /// <returns>Returns a IDataResult.</returns>
        [MelneLinMethodInfos(orderId: 3, localId: 20002, Name = "ImageDelete")]
        IDataResult<int> ImageDelete(IWSIdentity identity, IImageGalleryIdEntity ImageGallery);
    }
}
