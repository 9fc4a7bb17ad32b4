using System;
using System.Xml.Serialization;

using Ox.CommonApplicationServices.Contracts;
using Ox.Framework.Sys.Interfaces;
using Ox.Sys.JalsaLio.Entity;

namespace Ox.CommonApplicationServices
{
    #region CONTACT BIZ OBJECT
    /// <summary>
    /// Represent an Address which can be used to fill Informations in an Address.
    /// If you deserialize an AddressBO, please verify which fields contains information.
    /// </summary>
    [Serializable()]
    [System.ComponentModel.TypeConverterAttribute(typeof(System.ComponentModel.ExpandableObjectConverter))]
    [XmlRoot("Address")]
    public sealed class AddressBO: BaseEntity, IAddressBO, IITCloneable<IAddressBO>, ICloneable, IITCloneable<AddressBO>
    {
        #region PRIVATE MEMBERS
        /// <summary>
        /// All fields are plain strings left null until set; the constructor assigns nothing, so a
        /// deserialized instance may have any subset filled.
        /// </summary>
        private string floor;
        private string building;
        private string street;
        private string otherInfo;
        private string city;
        private string countryISOCode;
        private string zipCode;
        private string state;
        #endregion
        #region PUBLIC MEMBERS
        /// <summary>
        /// Floor information
        /// </summary>
        public string Floor
        {
            get { return floor; }
            set { floor = value; }
        }
        /// <summary>
        /// Building information
        /// </summary>
        public string Building
        {
            get { return building; }
            set { building = value; }
        }
        /// <summary>
        /// Street information
        /// </summary>
        public string Street
        {
            get { return street; }
            set { street = value; }
        }
        /// <summary>
        /// OtherInfo information
        /// </summary>
        public string OtherInfo
        {
            get { return otherInfo; }
            set { otherInfo = value; }
        }
        /// <summary>
        /// City information
        /// </summary>
        public string City
        {
            get { return city; }
            set { city = value; }
        }
        /// <summary>
        /// Country information
        /// </summary>
        public string CountryISOCode
        {
            get { return countryISOCode; }
            set { countryISOCode = value; }
        }
        /// <summary>
        /// State information
        /// </summary>
        public string State
        {
            get { return state; }
            set { state = value; }
        }
        /// <summary>
        /// ZipCode information
        /// </summary>
        public string ZipCode
        {
            get { return zipCode; }
            set { zipCode = value; }
        }
        #endregion
        #region CONSTRUCTORS
        /// <summary>
        /// <para>Takes no parameters. Initializes a new instance of the AddressBO class.</para>
        /// </summary>
        internal AddressBO()
        {
        }
        #endregion
        #region PUBLIC METHODS


        /// <summary>
        /// Creates a new AddressBO that is a copy of the current instance.
        /// </summary>
        /// <returns>Clone</returns>
        public AddressBO Copy()
        {
            // MemberwiseClone is enough here because every field is a string, and strings are
            // immutable, so sharing them between copies is harmless.
            return (AddressBO)MemberwiseClone();
        }
        /// <summary>
        /// Creates a copy of the current object.
        /// </summary>
        /// <returns>The clone object</returns>
        public object Clone()
        {
            // ICloneable returns object; this forwards to the typed Copy so both paths yield the
            // same kind of copy.
            return Copy();
        }
        #endregion

        /// <summary>
        /// Explicit interface copy returns the same AddressBO copy, typed as the contract
        /// interface.
        /// </summary>
        Contracts.IAddressBO IITCloneable<Contracts.IAddressBO>.Copy()
        {
            return this.Copy();
        }

        #region PRIVATE METHODS
        #endregion
    }
    #endregion
}
