/*
 * Serializable entity that carries a single logo URL string, stored and returned as given with no
 * checks. The ExpandableObjectConverter attribute lets property grids expand it.
 */
using System;
using System.ComponentModel;
using System.Xml.Serialization;
using Ox.CommonApplicationServices.Contracts;
using Ox.Sys.JalsaLio.Entity;

namespace Ox.CommonApplicationServices
{
    /// <summary>
    /// Implementation de l'interface IMobilePropertyEntity
    /// </summary>
    [Serializable]
    [XmlRoot("MobileProperties")]
    [TypeConverter(typeof(ExpandableObjectConverter))]
    public class MobilePropertiesEntity : BaseEntity, IMobilePropertiesEntity
    {
        private String logoUrl;

        /// <summary>
        /// Logo url
        /// </summary>
        public String LogoUrl
        {
            get { return this.logoUrl; }
            set { this.logoUrl = value; }
        }

        #region Constructeurs

        /// <summary>
        /// The constructor is internal, so code outside this assembly cannot create instances
        /// directly.
        /// </summary>
        internal MobilePropertiesEntity()
        {
            
        }

        #endregion Constructeurs
    }
}
