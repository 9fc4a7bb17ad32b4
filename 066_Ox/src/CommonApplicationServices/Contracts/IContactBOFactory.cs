using Ox.Sys.JalsaLio.Contracts;

namespace Ox.CommonApplicationServices.Contracts
{
    /// <summary>
    /// IContactBOFactory
    /// This contract allows to define IContactBO factory.
    /// </summary>
    public interface IContactBOFactory : IOxEntityFactory
    {
        /// <summary>
        /// createAdress chooses whether the new contact gets an address object; the parameterless
        /// overload leaves that choice to the implementation.
        /// </summary>
        IContactBO NewContactBO(bool createAdress);
        IContactBO NewContactBO();
    }
}
