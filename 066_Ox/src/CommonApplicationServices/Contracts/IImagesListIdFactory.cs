namespace Ox.CommonApplicationServices.Contracts
{
    /// <summary>
    /// IImagesListIdFactory
    /// 
    /// This contract allows to define an IImage List Id factory.
    /// 
    /// 
    /// </summary>
    public interface IImagesListIdFactory
    {
        #region IImagesListIdEntity Interface
        /// <summary>
        /// To use new ImagesListIdEntity.
        /// </summary>
        IImagesListIdEntity NewImagesListIdEntity();
        #endregion
    }
}
