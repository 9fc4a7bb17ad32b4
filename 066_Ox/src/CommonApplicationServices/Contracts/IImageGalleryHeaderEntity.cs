using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.JalsaLio.OxIO;

namespace Ox.CommonApplicationServices.Contracts
{
    /// <summary>
    /// IImageGalleryHeaderEntity
    /// This contract defines an ImageGalleryHeaderEntity.
    /// </summary>
    public interface IImageGalleryHeaderEntity : IImageGalleryIdEntity, IGetFileObject
    {
        /// <summary>
        /// Gets or sets category
        /// </summary>
        ICategoryEntity Category { get; set; }

        /// <summary>
        /// Gets or sets Refpath.
        /// </summary>
        string RefPathFileName { get; set; }

        /// <summary>
        /// Gets if the image is valid or not.
        /// </summary>
        bool IsValidImage { get; }

        /// <summary>
        /// Gets the Image validation result.
        /// </summary>
        IResult ResultValidationImage { get; }
    }
}
