namespace Ox.CommonApplicationServices.Contracts
{
    /// <summary>
    /// IImagesListEntity
    /// 
    /// This contract allows to define images list.
    /// 
    /// **Description** : This Product Media entity contains the properties attached to a list of medias.
    /// 
    /// 
    /// </summary>
    public interface IImagesListEntity : IImagesListIdEntity
    {

        /// <summary>
        /// Gets or sets the ImgHeight value.
        /// </summary>
        short? ImgHeight{ get; set; }

        /// <summary>
        /// Gets or sets the ImgWidth value.
        /// </summary>
        short? ImgWidth{get;set;}

        /// <summary>
        /// Gets or sets the Order of ImagesListEntity.
        /// </summary>
        int Position{get;set;}

        /// <summary>
        /// Gets or sets the ThumbnailChangeMode value.
        /// </summary>
        byte? ThumbnailChangeMode{get;set;}

        /// <summary>
        /// Gets or sets a value indicating the size of the thumbnail image
        /// </summary>
        short? ThumbnailImgWidth{get;set;}

        /// <summary>
        /// Gets or sets the height of the zoom image.
        /// </summary>
        short? ZoomHeight{get;set;}

        /// <summary>
        /// Gets or sets the width of the zoom image.
        /// </summary>
        short? ZoomWidth{get;set;}
        
        /// <summary>
        /// Gets or sets the values indicating the position of the zoom image.
        /// </summary>
        short? ZoomPosition { get; set; }
    }
}
