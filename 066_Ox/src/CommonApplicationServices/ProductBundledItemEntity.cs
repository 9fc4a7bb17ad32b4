/*
 * Serializable entity for a bundled product item that adds only a quantity to what ValnetiaEntity
 * provides. Its internal constructor means only code inside this assembly creates it.
 */
using System;
using System.Xml.Serialization;
using Ox.CommonApplicationServices.Contracts;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Entity;

namespace Ox.CommonApplicationServices
{
    /// <summary>
    /// Implementation de l'interface IProductBundledItemEntity
    /// </summary>
    [Serializable]
    [XmlRoot("ProductBundledItem")]
    [ProviderMemberNameEntity(typeof(ResourceMemberNameEntity))]
    public class ProductBundledItemEntity : ValnetiaEntity, IProductBundledItemEntity
    {
        #region Constructeurs
        /// <summary>
        /// Constructeur interne protected (non accessible hors de assembly)
        /// </summary>
        internal ProductBundledItemEntity()
        {
        }
        #endregion Constructeurs

        #region IProductBundledItemEntity Members

        /// <summary>
        /// Any int is stored as given, including zero or negative values. This class does no range
        /// check.
        /// </summary>
        private int quantity;
        public int Quantity
        {
            get { return this.quantity; }
            set { this.quantity = value; }
        }

        #endregion
    }
}
