/*
 * Holds only a price index as a serializable entity. ProductPackagingPerPriceValidator, attached
 * by attribute, rejects values outside 1 to 10, and ProductPackagingEntity extends this class with
 * a list of packaging items.
 */
using System;
using Ox.CommonApplicationServices.Contracts;
using System.Xml.Serialization;
using Ox.Sys.JalsaLio.Entity;
using Ox.Sys.JalsaLio;
using Ox.CommonApplicationServices.Actors;
using Ox.CommonApplicationServices.Contracts.Actors;
using Ox.CommonApplicationServices.Contracts.Messages;
using Ox.CommonApplicationServices.Contracts.Services;
using Ox.Framework.Sys.Utils;
using Ox.CommonApplicationServices.Ressources;
using Ox.Framework.Sys.Error;
using Ox.Framework.Sys.PRISATROCollection.PRISATROGeneric;
using Ox.Sys.JalsaLio.Helpers;

namespace Ox.CommonApplicationServices
{
    /// <summary>
    /// Represents an ProductPackaging per price.
    /// </summary>
    [Serializable]
    [ServiceValidator(typeof(ProductPackagingPerPriceValidator))]
    [XmlRoot("ProductPackagingPerPrice")]
    public class ProductPackagingPerPriceEntity : ValnetiaEntity, IProductPackagingPerPriceEntity
    {
        #region Attributes

        /// <summary>
        /// Int16 allows values well outside the documented range, including zero and negatives. The
        /// property does not clamp them, so out-of-range input is caught by the validator's range
        /// check, not here.
        /// </summary>
        private Int16 priceIndex;
		#endregion

		#region Public Properties

		/// <summary>
		/// Get or Set the price index (1,2,3,...10)
		/// </summary>
		public Int16 PriceIndex
        {
            get {return priceIndex;}
		    set {priceIndex = value;}
        }
        #endregion

        #region Constructors

        internal ProductPackagingPerPriceEntity()
        { }

        #endregion
    }
}
