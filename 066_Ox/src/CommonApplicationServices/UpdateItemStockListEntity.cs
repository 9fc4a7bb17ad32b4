using System;
using System.Collections;
using System.Xml.Serialization;
using System.Collections.Generic;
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
	#region UpdateItemStockListEntity

	/// <summary>
	/// Contains a list of UpdateItemStockEntity
	/// </summary>
    [Serializable]
    [XmlRoot("UpdateItemStockList")]
    [ServiceValidator(typeof(ProductQtyValidator))]
	public class UpdateItemStockListEntity : OxEntityList<UpdateItemStockEntity>, IUpdateItemStockListEntity {

		#region IEntityList Methods and Properties


		/// <summary>
		/// Gets or sets the entities list
		/// </summary>
		[XmlIgnore]
		public UpdateItemStockEntity[] ItemStockList { get { return this.GetSetEntitiesArray; } set { this.GetSetEntitiesArray = value; } }

		#endregion

		#region Constructors

		/// <summary>
		/// Default Constructor
		/// </summary>
		public UpdateItemStockListEntity() : base() { }

		/// <summary>
		/// Constructor when initializing with an IEnumerrable collection
		/// </summary>
		/// <param name="collection"></param>
		public UpdateItemStockListEntity(IEnumerable<UpdateItemStockEntity> collection) : base(collection) { }

		/// <summary>
		/// Constructor when knowing the desired capacity
		/// </summary>
		/// <param name="capacity"></param>
		public UpdateItemStockListEntity(int capacity) : base(capacity) { }

		/// <summary>
		/// Provides the list of entities
		/// </summary>
		///
		IUpdateItemStockEntity[] IEntityList<IUpdateItemStockEntity>.EntityList {
			// The getter casts the stored array to the interface element type for callers of
			// IEntityList.
			get { return GetSetEntitiesArray.ArrayCast<UpdateItemStockEntity, IUpdateItemStockEntity>(); }
			// The setter converts interface elements back to UpdateItemStockEntity, so only that
			// concrete type is expected in the assigned array.
			set { GetSetEntitiesArray = CollectionUtils.ArrayCastSet<IUpdateItemStockEntity, UpdateItemStockEntity>(value); }
		}

		#endregion
	}

	#endregion
}
