namespace Ox.CommonApplicationServices.Contracts
{
    /// <summary>
    /// IMobilePropertiesFactory
    /// 
    /// This contract allows to define IMobileProperties factory.
    /// </summary>
    public interface IMobilePropertiesFactory
    {
        /// <summary>
        /// NewMobilePropertiesEntity
        /// </summary>
        IMobilePropertiesEntity NewMobilePropertiesEntity();
    }
}
