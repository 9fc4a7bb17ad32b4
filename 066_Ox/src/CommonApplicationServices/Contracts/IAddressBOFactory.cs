using Ox.Sys.JalsaLio.Contracts;

namespace Ox.CommonApplicationServices.Contracts
{
    /// <summary>
    /// IAddressBOFactory
    /// This contract allows to define IAddressBO factory.
    /// </summary>
    public interface IAddressBOFactory : IOxEntityFactory
    {
        /// <summary>
        /// Method name is spelled NewAdressBO; implementers and callers must match it as written.
        /// </summary>
        IAddressBO NewAdressBO();
    }
}
