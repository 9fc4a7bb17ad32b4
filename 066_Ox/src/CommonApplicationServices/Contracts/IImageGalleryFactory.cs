using Ox.Sys.JalsaLio.Contracts;

namespace Ox.CommonApplicationServices.Contracts
{
    /// <summary>
    /// IImageGalleryFactory.
    /// This contract defines IImageGalleryFactory.
    /// </summary>
    public interface IImageGalleryFactory : IOxEntityFactory
    {
        /// <summary>
        /// Gets a new Image identifier entity.
        /// </summary>
        /// <returns>Returns IImageGalleryIdEntity.</returns>
        IImageGalleryIdEntity NewImageGalleryIdEntity();

        /// <summary>
        /// Gets a new Image Gallery entity regarding file informations given in parameters.
        /// </summary>
        /// <returns>Returns IImageGalleryEntity.</returns>
        IImageGalleryEntity NewImageGalleryEntity(string fileName, System.IO.Stream imageStream, bool leaveToOpen);

        /// <summary>
        /// Gets a new Image Gallery entity regarding file information.
        /// </summary>
        /// <returns>Returns IImageGalleryEntity.</returns>
        IImageGalleryEntity NewImageGalleryEntity(System.IO.FileInfo fileInfo);

        /// <summary>
        /// Gets a new image gallery entity from an URL.
        /// </summary>
        IImageGalleryUrlEntity NewImageGalleryEntityFromUrl(string url);
    }
}
