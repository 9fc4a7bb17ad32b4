namespace Ox.CommonApplicationServices.Contracts
{
    /// <summary>
    /// IImageGalleryUrlEntity
    /// This contract defines an ImageGallery entity with url.
    /// </summary>
    public interface IImageGalleryUrlEntity : IImageGalleryHeaderEntity
    {
        /// <summary>
        /// Gets or sets image url.
        /// </summary>
        string Url { get; set; }
    }
}
