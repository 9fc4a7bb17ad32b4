/*
 * Brand record holding a single Name string on top of ValnetiaEntity. Its ServiceValidator
 * attribute names BrandValidator, which limits Name to 100 characters, and XmlRoot sets the
 * serialized element name to Brand.
 */
using System;
using System.ComponentModel;
using System.Xml.Serialization;

using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Entity;
using Ox.CommonApplicationServices.Contracts;

namespace Ox.CommonApplicationServices
{
    /// <summary>
    /// Brand
    /// </summary>
    [Serializable]
    [XmlRoot("Brand")]
    [TypeConverter(typeof(ExpandableObjectConverter))]
    [ServiceValidator(typeof(BrandValidator))]
    public class BrandEntity : ValnetiaEntity, IBrandEntity
    {
        #region variable
        /// <summary>
        /// Name of Brand
        /// </summary>
        private string name;

        #endregion

        #region Public Properties
        /// <summary>
        /// Name
        /// </summary>
		[SEOuseful()]
        public string Name
        {
            get
            {
                return name;
            }

            set
            {
                name = value;
            }
        }
        #endregion

        /// <summary>
        /// Constructor
        /// </summary>
        internal BrandEntity() : base()
        {
            // Runs after the base constructor, so every brand built here starts with id 0.
            OxId = 0;
        }
    }
}
