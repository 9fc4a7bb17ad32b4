/*
 * Holds one product URL string as a serializable entity. Attributes tie it to
 * ProductRemoteURLValidator and a resource-based member-name provider.
 */
using System;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Entity;
using Ox.CommonApplicationServices.Contracts;
using System.ComponentModel;

namespace Ox.CommonApplicationServices
{
    /// <summary>
    /// Represents a ProductRemoteURL (Implicite Id ).
    /// </summary>
    [Serializable]
    [TypeConverter(typeof(ExpandableObjectConverter))]
    [System.Xml.Serialization.XmlRoot("ProductRemoteURL")]
    [ServiceValidator(typeof(ProductRemoteURLValidator))]
    [Ox.Sys.JalsaLio.Entity.ProviderMemberNameEntity(typeof(ResourceMemberNameEntity))]
    public class ProductRemoteURLEntity : ValnetiaEntity, IProductRemoteURLEntity
    {
        #region Attributes
        /// <summary>
        /// Stored exactly as given; the setter does no format or null check of its own.
        /// </summary>
        private string url;
        #endregion

        #region Public Properties

        /// <summary>
        /// Get or set the product's URL.
        /// </summary>
        public string Url
        {
            get { return url; }
            set { url = value; }
        }
        #endregion

        #region Constructors

        /// <summary>
        /// Construction d'une instance.
        /// </summary>
        internal ProductRemoteURLEntity()
            : base()
        {
            // OxId is set to zero after the base constructor runs, so every new instance starts
            // with the same identifier.
            OxId = 0; 
        }

        #endregion
    }
}
