using System;
using System.Xml.Serialization;

using Ox.CommonApplicationServices.Contracts;
using Ox.Sys.JalsaLio.Entity;

namespace Ox.CommonApplicationServices
{
    /// <summary>
    /// Handler bundle product with this entity
    /// </summary>
    [Serializable()]
    [XmlRoot("BundledItem")]
    [ProviderMemberNameEntity(typeof(ResourceMemberNameEntity))]
    public class BundledItemEntity : BaseEntity, IBundledItemEntity
    {
        /// <summary>
        /// The product identifier is always created by the constructors, so it starts non-null.
        /// </summary>
        private ProductIdEntity productId;
        private int quantity;

        #region PUBLIC MEMBERS
        /// <summary>
        /// Identification of the Product that belongs to the bundle
        /// </summary>
        public ProductIdEntity ProductId
        {
            get { return productId; }
            set { productId = value; }
        }
        /// <summary>
        /// Quantity of the product that belongs to the bundle
        /// </summary>
        public int Quantity
        {
            get { return quantity; }
            set { quantity = value; }
        }
        #endregion
        #region CONSTRUCTORS
        /// <summary>
        /// Parameterless constructor, used for deserialization, with an empty product identifier
        /// ready to be filled.
        /// </summary>
        internal BundledItemEntity()
        {
            this.productId = new ProductIdEntity();
        }
        /// <summary>
        /// <para>Constructor that takes two optional parameters. Initializes a new instance of the BundleItemEntity class.</para>
        /// </summary>
        /// <param name="productId">Product identifier</param>
        /// <param name="quantity">Quantity in the bundlt</param>
        internal BundledItemEntity(IProductIdEntity productId, int quantity)
        {
            this.quantity = quantity;
            // This placeholder is overwritten on the next line by the cast argument.
            this.productId = new ProductIdEntity();
            // Stores the caller's object by reference. The cast throws if it is another
            // IProductIdEntity implementation, and a null argument leaves ProductId null.
            this.ProductId = (ProductIdEntity)productId;
        }
        #endregion


        #region IBundledItemEntity Membres

        Contracts.IProductIdEntity Contracts.IBundledItemEntity.ProductId
        {
            get
            {
                return productId;
            }
            set
            {
                // The cast throws if the value is not a ProductIdEntity; null is stored as is.
                this.productId = (ProductIdEntity)value;
            }
        }
        #endregion
    }
}
