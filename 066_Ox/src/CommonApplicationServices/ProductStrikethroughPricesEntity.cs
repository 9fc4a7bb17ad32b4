/*
 * Extends ProductIdEntity with five strikethrough prices, a general one and four numbered ones,
 * each a PriceVATModeEntity that pairs a value with a VAT-included flag. The constructor fills all
 * five slots with new price objects. Merge then copies values from another entity into any slot
 * that still has no value. The explicit interface properties expose the same fields as
 * IPriceVATModeEntity and cast back to the concrete type on set.
 */
using System;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Entity;
using Ox.CommonApplicationServices.Contracts;
using System.ComponentModel;

namespace Ox.CommonApplicationServices
{
	/// <summary>
	/// Represents a ProductStrikethroughPricesEntity (Implicite Id ).
	/// </summary>
	[Serializable]
	[TypeConverter(typeof(ExpandableObjectConverter))]
	[System.Xml.Serialization.XmlRoot("ProductStrikethroughPrices")]
	[ServiceValidator(typeof(ProductStrikethroughPricesValidator))]
	[ProviderMemberNameEntity(typeof(ResourceMemberNameEntity))]
	public class ProductStrikethroughPricesEntity : ProductIdEntity, IProductStrikethroughPricesEntity
	{
		#region Attributes
		/// <summary>
		/// All five fields are non-null after construction. The public setters still accept null,
		/// and Merge handles that by skipping the slot.
		/// </summary>
		private PriceVATModeEntity strikethroughPrice;
		private PriceVATModeEntity strikethroughPrice1;
		private PriceVATModeEntity strikethroughPrice2;
		private PriceVATModeEntity strikethroughPrice3;
		private PriceVATModeEntity strikethroughPrice4;
		#endregion

		#region Public Properties

		/// <summary>
		/// Get or set the strikethrough price.
		/// </summary>
		public PriceVATModeEntity StrikethroughPrice
		{
			get { return strikethroughPrice; }
			set { strikethroughPrice = value; }
		}

		/// <summary>
		/// Get or set the strikethrough price according to the product's PriceIndex1 attribute.
		/// </summary>
		public PriceVATModeEntity StrikethroughPrice1
		{
			get { return strikethroughPrice1; }
			set { strikethroughPrice1 = value; }
		}

		/// <summary>
		/// Get or set the strikethrough price according to the product's PriceIndex2 attribute.
		/// </summary>
		public PriceVATModeEntity StrikethroughPrice2
		{
			get { return strikethroughPrice2; }
			set { strikethroughPrice2 = value; }
		}

		/// <summary>
		/// Get or set the strikethrough price according to the product's PriceIndex3 attribute.
		/// </summary>
		public PriceVATModeEntity StrikethroughPrice3
		{
			get { return strikethroughPrice3; }
			set { strikethroughPrice3 = value; }
		}

		/// <summary>
		/// Get or set the strikethrough price according to the product's PriceIndex4 attribute.
		/// </summary>
		public PriceVATModeEntity StrikethroughPrice4
		{
			get { return strikethroughPrice4; }
			set { strikethroughPrice4 = value; }
		}
		#endregion

		#region Constructors

		/// <summary>
		/// Construction d'une instance.
		/// </summary>
		internal ProductStrikethroughPricesEntity()
			: base()
		{
            // Creating the objects up front lets callers write Value and VATIncluded on a fresh
            // instance straight away.
            strikethroughPrice = new PriceVATModeEntity();
            strikethroughPrice1 = new PriceVATModeEntity();
            strikethroughPrice2 = new PriceVATModeEntity();
            strikethroughPrice3 = new PriceVATModeEntity();
            strikethroughPrice4 = new PriceVATModeEntity();
		}
		#endregion 

        #region Methods

        /// <summary>
        /// Fills gaps only: a slot whose Value is already set is left alone, even if the source
        /// differs. VATIncluded is copied together with Value, so the pair stays consistent. For
        /// example, if this StrikethroughPrice1 has a null Value and the source's holds 12.5 with
        /// VATIncluded true, both are copied; if this one already holds 10, nothing changes. The
        /// source is dereferenced without checks, so sourceEntity and the matching source price
        /// must be non-null whenever a local slot is empty.
        /// </summary>
        public void Merge(IProductStrikethroughPricesEntity sourceEntity)
        {
			// A null slot, which can only come from a setter, is skipped rather than created, so
			// Merge never fills a slot the caller has set to null.
			if (StrikethroughPrice != null)
			{
				if (StrikethroughPrice.Value == null)
				{
					// The source may also hold null here, which leaves the slot empty after the
					// merge.
					StrikethroughPrice.Value = sourceEntity.StrikethroughPrice.Value;
					StrikethroughPrice.VATIncluded = sourceEntity.StrikethroughPrice.VATIncluded;
				}
			}
			if (StrikethroughPrice1 != null)
			{
				if (StrikethroughPrice1.Value == null)
				{
					StrikethroughPrice1.Value = sourceEntity.StrikethroughPrice1.Value;
					StrikethroughPrice1.VATIncluded = sourceEntity.StrikethroughPrice1.VATIncluded;
				}
			}
			if (StrikethroughPrice2 != null)
			{
				if (StrikethroughPrice2.Value == null)
				{
					StrikethroughPrice2.Value = sourceEntity.StrikethroughPrice2.Value;
					StrikethroughPrice2.VATIncluded = sourceEntity.StrikethroughPrice2.VATIncluded;
				}
			}
			if (StrikethroughPrice3 != null)
			{
				if (StrikethroughPrice3.Value == null)
				{
					StrikethroughPrice3.Value = sourceEntity.StrikethroughPrice3.Value;
					StrikethroughPrice3.VATIncluded = sourceEntity.StrikethroughPrice3.VATIncluded;
				}
			}
			if (StrikethroughPrice4 != null)
			{
				if (StrikethroughPrice4.Value == null)
				{
					StrikethroughPrice4.Value = sourceEntity.StrikethroughPrice4.Value;
					StrikethroughPrice4.VATIncluded = sourceEntity.StrikethroughPrice4.VATIncluded;
				}
			}

        }
        #endregion

        #region Interface

        /// <summary>
        /// The setter casts to PriceVATModeEntity, so assigning any other IPriceVATModeEntity
        /// implementation throws InvalidCastException, while null passes the cast.
        /// </summary>
        IPriceVATModeEntity IProductStrikethroughPricesEntity.StrikethroughPrice
        {
            get { return StrikethroughPrice; }
            set { StrikethroughPrice = (PriceVATModeEntity)value; }
        }

        IPriceVATModeEntity IProductStrikethroughPricesEntity.StrikethroughPrice1
        {
            get { return StrikethroughPrice1; }
            set { StrikethroughPrice1 = (PriceVATModeEntity)value; }
        }

        IPriceVATModeEntity IProductStrikethroughPricesEntity.StrikethroughPrice2
        {
            get { return StrikethroughPrice2; }
            set { StrikethroughPrice2 = (PriceVATModeEntity)value; }
        }

        IPriceVATModeEntity IProductStrikethroughPricesEntity.StrikethroughPrice3
        {
            get { return StrikethroughPrice3; }
            set { StrikethroughPrice3 = (PriceVATModeEntity)value; }
        }

        IPriceVATModeEntity IProductStrikethroughPricesEntity.StrikethroughPrice4
        {
            get { return StrikethroughPrice4; }
            set { StrikethroughPrice4 = (PriceVATModeEntity)value; }
        }
        #endregion
    }
}
