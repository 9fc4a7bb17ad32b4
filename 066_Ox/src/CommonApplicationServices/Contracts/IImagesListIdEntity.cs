using Ox.Sys.JalsaLio.Entity;

namespace Ox.CommonApplicationServices.Contracts
{
    /// <summary>
    /// IImagesListIdEntity
    /// 
    /// This contract allows to describe an ID of images list.
    /// 
    /// 
    /// </summary>
    public interface IImagesListIdEntity : IValnetiaEntity
    {
        /// <summary>
        /// Gets or sets the ImgFileName value.
        /// </summary>
        string ImgFileName{get;set;}
        /// <summary>
        /// Gets or sets the ThumbnailImgFileName value.
        /// </summary>
        string ThumbnailImgFileName{get;set;}

        /// <summary>
        /// Gets or sets the ZoomImgFileName value.
        /// </summary>
        string ZoomImgFileName{get;set;}

    }
}
