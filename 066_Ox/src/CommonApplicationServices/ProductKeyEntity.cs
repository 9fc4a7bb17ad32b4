using System;
using Ox.CommonApplicationServices.Contracts;
using Ox.CommonApplicationServices.Contracts.Messages;
using System.Xml.Serialization;
using Ox.Sys.JalsaLio.Entity;
using Ox.Sys.JalsaLio;

namespace Ox.CommonApplicationServices
{
    /// <summary>
    /// Represents a Product identifier(explicite Id) .
    /// </summary>
    [Serializable]
    [XmlRoot("ProductKey")]
    public class ProductKeyEntity : ValnetiaEntity, IProductKeyEntity
    {
        #region Attributes

        /// <summary>
        /// SKU and language together form the key; the Order values set their place among the
        /// service properties.
        /// </summary>
        private string itemSKU;
        private string productLanguage;
        #endregion

        #region Public Properties

        /// <summary>
        /// Get or set the item SKU.
        /// </summary>
        [ServicePropertyInfos(Order = 1)]
        public string ItemSKU
        {
            get { return itemSKU; }
            set { itemSKU = value; }
        }

        /// <summary>
        /// Get or set the product language.
        /// </summary>
        [ServicePropertyInfos(Order = 45)]
        public string ProductLanguage
        {
            get { return productLanguage; }
            set { productLanguage = value; }
        }

        #endregion

        #region Constructors

        internal ProductKeyEntity()
        { }

        #endregion
    }
}
