/*
 * Pairs a product identity inherited from ProductIdEntity with a quantity in stock, and names
 * ProductQtyValidator as its service validator. The public constructor adds nothing to the base
 * construction.
 */
using System;
using System.ComponentModel;
using System.Xml.Serialization;
using Ox.CommonApplicationServices.ValidatorClasses;
using Ox.Framework.Sys.Utils;
using Ox.Sys.JalsaLio.Entity;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Entity.OxCollections;
using Ox.Sys.JalsaLio.Entity.OxCollections.OxGeneric;
using Ox.CommonApplicationServices.Contracts;
using QtyInStockType = System.Int32;
using Ox.CommonApplicationServices;

namespace Ox.CommonApplicationServices {
	/// <summary>
	/// Manage all attributes relative to Item stock
	/// </summary>
	[Serializable,XmlRoot("UpdateItemStock"), TypeConverter(typeof(ExpandableObjectConverter)), ServiceValidator(typeof(ProductQtyValidator))]
	public class UpdateItemStockEntity : ProductIdEntity, IUpdateItemStockEntity {

		#region protected attributes
		/// <summary>
		/// QtyInStockType is an alias of Int32, so the quantity defaults to 0. Its setter accepts
		/// any int, negative values included, without checks.
		/// </summary>
		QtyInStockType qtyInStock;
		#endregion

		#region ProductIdeEntity attributes
		/// <summary>
		/// <para>Provides the quantity in stock of a product</para>
		/// </summary>
		public QtyInStockType QtyInStock { get { return qtyInStock; } set { qtyInStock = value; } }
		#endregion

		#region public methods
		/// <summary>
		/// Constructor
		/// </summary>
		public UpdateItemStockEntity() {
			
		}
		#endregion
	}

}
