using Ox.Sys.JalsaLio.Contracts;

namespace Ox.CommonApplicationServices.Contracts
{
    /// <summary>
    /// IInternalImagesListFactory
    /// 
    /// This contract allows to define an IImage List factory.
    /// 
    /// 
    /// </summary>
    internal interface IInternalImagesListFactory : IOxEntityFactory
    {
        #region IImagesListEntity Interface
        /// <summary>
        /// To use new ImagesListEntity.
        /// </summary>
        IImagesListEntity NewImagesListEntity();
        #endregion
    }
}
