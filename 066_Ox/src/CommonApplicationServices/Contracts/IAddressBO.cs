/*
 * Describes a postal address as plain string properties, and extends IEntity and
 * IITCloneable<IAddressBO>.
 */
using Ox.Framework.Sys.Interfaces;
using Ox.Sys.JalsaLio.Entity;

namespace Ox.CommonApplicationServices.Contracts
{
    /// <summary>
    /// IAddressBO
    /// This contract allows to define IAddressBO.
    /// </summary>
    public interface IAddressBO : IEntity, IITCloneable<IAddressBO>
    {
        #region Properties

        string Floor{get;set;}

        string Building{get;set;}

        string OtherInfo{get;set;}

        string Street{get;set;}

        string State{get;set;}

        string ZipCode{get;set;}

        string City{get;set;}

        /// <summary>
        /// Holds the country code as a free string; this contract enforces no format or length.
        /// </summary>
        string CountryISOCode{get;set;}
        #endregion
    }
}
