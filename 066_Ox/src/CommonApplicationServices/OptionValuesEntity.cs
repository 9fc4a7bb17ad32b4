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
    /// This class describes a OptionValues.<br/>
    /// This entity is used as input and output parameter for all <see cref="Service"/>s of type OptionValues service.<br/>
    /// The RBS.CommonApplicationServices part of data transfert object for the OptionValues service is <see cref="OptionValuesEntity"/>.
    /// </summary>
    [Serializable]
    [TypeConverter(typeof(ExpandableObjectConverter))]
    [XmlRoot("OptionValues")]
    [ServiceValidator(typeof(OptionValuesValidator))]
    public class OptionValuesEntity : ValnetiaEntity, IOptionValuesEntity
    {
        /// <summary>
        /// Starts with OxId 0 so a fresh instance does not carry an existing identifier.
        /// </summary>
        internal OptionValuesEntity()
        {
            this.OxId = 0;
        }


        #region Properties

        /// <summary>
        /// The fields are declared in the opposite order to their properties, but Code uses code
        /// and Name uses name.
        /// </summary>
        private string name;
        /// <summary>
        /// This OptionValues's code.
        /// </summary>
        [SEOuseful]
        public string Code
        {
            get { return code; }
            set { code = value; }
        }

        private string code;
        /// <summary>
        /// This OptionValues's name.
        /// </summary>
        [SEOuseful]
        public string Name
        {
            get { return name; } 
            set { name = value; }
        }

        #endregion Properties

    }   

    #endregion Entities

}
