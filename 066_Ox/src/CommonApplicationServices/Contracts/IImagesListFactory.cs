using Ox.Sys.JalsaLio.Contracts;

namespace Ox.CommonApplicationServices.Contracts
{
    /// <summary>
    /// IImagesListFactory
    /// 
    /// This contract allows to define an IImage List factory.
    /// 
    /// 
    /// </summary>
    public interface IImagesListFactory : IOxEntityFactory
    {
        #region IImagesListEntity Interface
        /// <summary>
        /// To use new ImagesListEntity.
        /// </summary>
        IImagesListEntity NewImagesListEntity();
        #endregion
    }
}
