using Ox.Sys.JalsaLio.Contracts;

namespace Ox.CommonApplicationServices.Contracts
{
    /// <summary>
    /// IInternalImageGalleryFactory.
    /// This contract defines IInternalImageGalleryFactory.
    /// </summary>
    internal interface IInternalImageGalleryFactory : IOxEntityFactory
    {
        /// <summary>
        /// Get new ImageGalleryEntity object.
        /// </summary>
        IImageGalleryEntity NewImageGalleryEntity();
    }
}
