using System;

using Ox.Sys.JalsaLio.Entity;
using System.Xml.Serialization;
using System.ComponentModel;
using Ox.Sys.JalsaLio;
using Ox.Sys.ObjectExtensions;

using Ox.CommonApplicationServices.Contracts;

namespace Ox.CommonApplicationServices
{
    #region Entities

    /// <summary>
    /// This class describes a OptionTypes.<br/>
    /// This entity is used as input and output parameter for all <see cref="Service"/>s of type OptionTypes service.<br/>
    /// The RBS.CommonApplicationServices part of data transfert object for the OptionTypes service is <see cref="OptionTypesEntity"/>.
    /// </summary>
    [Serializable]
    [TypeConverter(typeof(ExpandableObjectConverter))]
    [XmlRoot("OptionTypes")]
    [ServiceValidator(typeof(OptionTypesValidator))]
    public class OptionTypesEntity : ValnetiaEntity, IOptionTypesEntity
    {
        /// <summary>
        /// Starts with OxId 0 so a fresh instance does not carry an existing identifier.
        /// </summary>
        internal OptionTypesEntity()
        {
            this.OxId = 0;
        }

        #region Properties

        /// <summary>
        /// Display name of the option type.
        /// </summary>
        private string name;
        /// <summary>
        /// This OptionTypes's name.
        /// </summary>
        public string Name
        {
            get { return name; }
            set { name = value; }
        }
        
        /// <summary>
        /// Kept next to Name as a separate value; both are sent as plain strings with no checks
        /// here.
        /// </summary>
        private string systemName;
        /// <summary>
        /// This OptionTypes's systemName.
        /// </summary>
        public string SystemName
        {
            get { return systemName; }
            set { systemName = value; }
        }

        #endregion Properties

    }   

    #endregion Entities

}
