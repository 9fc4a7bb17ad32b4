using Ox.Sys.JalsaLio.Entity;

namespace Ox.CommonApplicationServices.Contracts
{
    /// <summary>
    /// IImageGalleryIdEntity
    /// This contract defines an Id of image (without file).
    /// </summary>
    public interface IImageGalleryIdEntity : IValnetiaEntity
    {
        /// <summary>
        /// Gets or sets FileName.
        /// </summary>
        string FileName { get; set; }

        /// <summary>
        /// Gets or sets image name.
        /// </summary>
        string Name { get; set; }

        /// <summary>
        /// Gets or sets the image url.
        /// </summary>
        string ImageUrl { get; set; }
    }
}
