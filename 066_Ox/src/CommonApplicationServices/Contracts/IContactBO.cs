/*
 * Describes a contact person as string fields plus one nested IAddressBO, and extends IEntity and
 * IITCloneable<IContactBO>.
 */
using Ox.Framework.Sys.Interfaces;
using Ox.Sys.JalsaLio.Entity;

namespace Ox.CommonApplicationServices.Contracts
{
    /// <summary>
    /// IContactBO
    /// This contract allows to define IContactBO.
    /// </summary>
    public interface IContactBO : IEntity, IITCloneable<IContactBO>
    {
        #region Properties
        string Title { get; set; }

        string LastName { get; set; }

        string FirstName { get; set; }

        string Company { get; set; }

        string Phone { get; set; }

        /// <summary>
        /// The address is its own IAddressBO object rather than flat fields on the contact.
        /// </summary>
        IAddressBO Address { get; set; }
        #endregion
    }
}
