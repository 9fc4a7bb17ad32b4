using System;
using System.Xml.Serialization;
using Ox.Framework.Sys.Utils;
using Ox.Sys.JalsaLio.Entity;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Entity.OxCollections;
using Ox.Sys.JalsaLio.Entity.OxCollections.OxGeneric;
using Ox.CommonApplicationServices.Contracts;
using Ox.CommonApplicationServices.ValidatorClasses;
using Ox.CommonApplicationServices;



namespace Ox.CommonApplicationServices {
	#region RelatedProductsEntity

	/// <summary>
	/// Models an related listing of an item
	/// </summary>
	[Serializable, XmlRoot("RelatedProductsEntity")]
	[ServiceValidator(typeof(RelatedProductsEntityValidator))]
	public class RelatedProductEntity : ValnetiaEntity, IRelatedProductEntity {

		#region LocalVariables

		/// <summary>
		/// Held as id entities only, so a relation refers to two products without carrying their
		/// other data.
		/// </summary>
		ProductIdEntity item;
		ProductIdEntity relatedItem;

		#endregion

		#region Properties

		/// <summary>
		/// Gets or sets the item
		/// </summary>
		public ProductIdEntity Item { get { return item; } set { if (item == value) return; item = value; } }

		/// <summary>
		/// Gets or sets the reelated's item
		/// </summary>
		public ProductIdEntity RelatedItem { get { return relatedItem; } set { if (relatedItem == value) return; ; relatedItem = value; } }

		/// <summary>
		/// Gets or sets the item
		/// </summary>
		IProductIdEntity IRelatedProductEntity.Item {
			// The interface setter casts to ProductIdEntity, so an IProductIdEntity of any other
			// implementation throws InvalidCastException. Unlike the public setters it has no
			// early return when the value is the same.
			get { return this.item; }
			set { this.item = (ProductIdEntity)value; }
		}

		/// <summary>
		/// Gets or sets the item relationship
		/// </summary>
		IProductIdEntity IRelatedProductEntity.RelatedItem {
			get { return this.relatedItem; }
			set { this.relatedItem = (ProductIdEntity)value; }
		}
		#endregion

		#region Construction

		/// <summary>
		/// default internal .ctor;
		/// </summary>
		internal RelatedProductEntity() : base() {
			// Both ends start as empty id entities instead of null, so reading Item or RelatedItem
			// on a fresh relation does not throw.
			item = new ProductIdEntity();
			relatedItem = new ProductIdEntity();
		}

		#endregion
	}

	#endregion
}
