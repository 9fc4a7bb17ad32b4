/*
 * Holds a single price index as a byte. It is marked for XML serialization with ProductIdEntity
 * included as a known type, and for expansion in a property grid.
 */
using System;
using Ox.CommonApplicationServices.Contracts;
using System.ComponentModel;
using Ox.Sys.JalsaLio.Entity;
using Ox.Sys.JalsaLio;
namespace Ox.CommonApplicationServices
{
	/// <summary>
	/// Represents a Product PriceIndex (Explicite Id ). 
	/// </summary>
	[Serializable]
	[TypeConverter(typeof(ExpandableObjectConverter))]
	[System.Xml.Serialization.XmlRoot("ProductPriceIndex")]
	[Ox.Sys.JalsaLio.Entity.ProviderMemberNameEntity(typeof(ResourceMemberNameEntity))]
	[System.Xml.Serialization.XmlInclude(typeof(ProductIdEntity))]
	public class ProductPriceIndexEntity : ValnetiaEntity, IProductPriceIndexEntity
	{
		#region Attributes
		/// <summary>
		/// A byte cannot be negative, but 0 and 11 to 255 are still accepted because the setter
		/// does no range check.
		/// </summary>
		private byte priceIndex;
		#endregion

		#region Public Properties

		/// <summary>
		/// Get or set the PriceIndex (1,2,3,....,10).
		/// </summary>
		public byte PriceIndex
		{
			get { return priceIndex; }
			set { priceIndex = value; }
		}

		#endregion

		#region Constructors

		internal ProductPriceIndexEntity()
		{ }

		#endregion
	}
}
