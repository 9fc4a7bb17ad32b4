using Ox.Sys.JalsaLio.OxIO;
using System.Drawing;

namespace Ox.CommonApplicationServices.Contracts
{
    /// <summary>
    /// IImageGalleryEntity
    /// This contract defines an IImageGalleryEntity.
    /// </summary>
    public interface IImageGalleryEntity : IImageGalleryHeaderEntity
    {
        /// <summary>
        /// Gets image informations
        /// </summary>
        Image ImageInformations { get; }

        /// <summary>
        /// Gets or sets the image file.
        /// </summary>
        IFileObject Image { get; set; }
    }
}
