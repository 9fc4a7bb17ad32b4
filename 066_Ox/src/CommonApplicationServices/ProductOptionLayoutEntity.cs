/*
 * Carries a single nullable layout type for a product's options. Attributes tie it to
 * ProductOptionLayoutEntityValidator and a resource-based member-name provider, and the
 * ExpandableObjectConverter lets a property grid expand it.
 */
using System;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Entity;
using Ox.CommonApplicationServices.Contracts;
using Ox.CommonApplicationServices.ValidatorClasses;
using System.ComponentModel;

namespace Ox.CommonApplicationServices
{
    /// <summary>
    /// Represents a ProductOptionLayout (Implicite Id ).
    /// </summary>
    [Serializable]
    [TypeConverter(typeof(ExpandableObjectConverter))]
    [System.Xml.Serialization.XmlRoot("ProductOptionLayout")]
    [ServiceValidator(typeof(ProductOptionLayoutEntityValidator))]
    [ProviderMemberNameEntity(typeof(ResourceMemberNameEntity))]
    public class ProductOptionLayoutEntity : ValnetiaEntity, IProductOptionLayoutEntity
    {
        #region Attributes
        /// <summary>
        /// Null means no layout type has been given; the setter accepts any integer without
        /// checking it.
        /// </summary>
        private int? layoutType;
        #endregion

        #region Public Properties

        /// <summary>
        /// Get or set the product's LayoutType.
        /// </summary>
        public int? LayoutType
        {
            get { return layoutType; }
            set { layoutType = value; }
        }
        #endregion

        #region Constructors

        /// <summary>
        /// Construction d'une instance.
        /// </summary>
        internal ProductOptionLayoutEntity()
            : base()
        {
            // The identifier is set to zero after the base constructor runs, so every new instance
            // starts with that identifier.
            OxId = 0; 
        }

        #endregion
    }
}
