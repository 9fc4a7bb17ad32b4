using System;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Entity;
using Ox.Sys.JalsaLio.Services;
using Ox.CommonApplicationServices.Contracts.Actors;
using Ox.CommonApplicationServices.Contracts;
using Ox.CommonApplicationServices.Contracts.Services;
using Ox.CommonApplicationServices.ErrorManager;
using Ox.Framework.Sys.Error;
using Ox.CommonApplicationServices.Contracts.Messages;
using Ox.CommonApplicationServices.Actors;
using Ox.CommonApplicationServices.Ressources;
using Ox.Framework.Sys.Utils;
using Ox.Sys.JalsaLio.Helpers;

namespace Ox.CommonApplicationServices
{
	/// <summary>
	/// A Product packaging item entity.
	/// </summary>
	[Serializable]
	[System.Xml.Serialization.XmlRoot("ProductPackagingItem")]
	[Ox.Sys.JalsaLio.Entity.ProviderMemberNameEntity(typeof(ResourceMemberNameEntity))]
	public class ProductPackagingItemEntity : BaseEntity, IProductPackagingItemEntity
	{
		#region Attributes

		/// <summary>
		/// The item's fields are set through the constructor or the properties, with no checks
		/// here; the packaging validator checks them.
		/// </summary>
		private string itemSKU;
		private int quantity;
		private string name;
		/// <summary>
		/// Null means no price given; the validator only checks a price that has a value.
		/// </summary>
		private double? price;
		#endregion

		#region Public Properties

		/// <summary>
		/// Get or set the quantity.
		/// </summary>
		public int Quantity
		{
			get { return quantity; }
			set { quantity = value; }
		}

		#endregion

		#region Contructors
		/// <summary>
		/// Parameterless constructor used when the item is built by XML deserialization.
		/// </summary>
		internal ProductPackagingItemEntity()
			: base()
		{ }

		/// <summary>
		/// Fills every field at once; values are stored as given, with no checks.
		/// </summary>
		internal ProductPackagingItemEntity(string itemSKU, int quantity, string name, double? price)
		{
			this.itemSKU = itemSKU;
			this.quantity = quantity;
			this.name = name;
			this.price = price;
		}
		#endregion
		/// <summary>
		/// Get or set the Item SKU.
		/// </summary>
		public string ItemSKU
		{
			get { return itemSKU; }
			set { itemSKU = value; }
		}

		/// <summary>
		/// Get or set Item name.
		/// </summary>
		public string Name
		{
			get { return name; }
			set { name = value; }
		}

		/// <summary>
		/// Get or set the Price.
		/// </summary>
		public double? Price
		{
			get { return price; }
			set { price = value; }
		}
	}
}
