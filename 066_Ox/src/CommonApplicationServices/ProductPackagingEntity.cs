/*
 * Models a packaging for one price index. PriceIndex and OxId come from
 * ProductPackagingPerPriceEntity, and every collection member forwards to a wrapped
 * PRISATROInterfaceList of packaging items. ProductPackagingValidator reads PriceIndex,
 * NoItemsFound and the items.
 */
using System;
using System.Collections.Generic;
using System.Xml;
using Ox.Framework.Sys.PRISATROCollection.PRISATROGeneric;
using Ox.Framework.Sys.Utils;
using System.Xml.Serialization;
using Ox.CommonApplicationServices.Actors;
using Ox.CommonApplicationServices.Contracts;
using Ox.CommonApplicationServices.Contracts.Actors;
using Ox.CommonApplicationServices.Contracts.Messages;
using Ox.CommonApplicationServices.Contracts.Services;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Entity;

namespace Ox.CommonApplicationServices
{
	/// <summary>
	/// Represents an ProductPackaging.
	/// </summary>
	[Serializable]
	[ServiceValidator(typeof(ProductPackagingValidator))]
	[XmlRoot("ProductPackaging")]
	public class ProductPackagingEntity : ProductPackagingPerPriceEntity, IProductPackagingEntity
	{
		#region Attributes

		/// <summary>
		/// Typed by both the concrete item and its interface, so it can return arrays of either
		/// kind through ToArray or ToArrayIT.
		/// </summary>
		private PRISATROInterfaceList<ProductPackagingItemEntity, IProductPackagingItemEntity> _ProductPackagingItems;

		#endregion

		#region Constructors

		internal ProductPackagingEntity()
			: base()
		{
			_ProductPackagingItems = new PRISATROInterfaceList<ProductPackagingItemEntity, IProductPackagingItemEntity>();
		}

		protected virtual void AddRange(IEnumerable<IProductPackagingItemEntity> items, bool disposeSource, bool clone)
		{
			if (clone)
				throw new Ox.Sys.ModelException.OxNotImplementedException("Clone not implemented");
			_ProductPackagingItems.AddRangeIT(items);
		}

		/// <summary>
		/// Takes the source's OxId and PriceIndex, then fills a new item list from the source's
		/// items.
		/// </summary>
		public ProductPackagingEntity(IProductPackagingEntity entity, bool extract)
		{
			//creation de la collection 
			_ProductPackagingItems = new PRISATROInterfaceList<ProductPackagingItemEntity, IProductPackagingItemEntity>();
			OxId = entity.OxId;
			PriceIndex = entity.PriceIndex;
			// With extract set, the same item objects move here. The source is then cleared
			// passing false for disposeAll, so the moved items are not disposed along with the
			// source.
			if (extract)
			{
				//on ajoute chacun de ses éléments à la collection en cours
				AddRange(entity.ToArray(), false, false);
				//on vide la collection passée en paramètre
				entity.Clear(false);
			}
			else
				AddRange(entity.ToArray(), false, true);
		}

		/// <summary>
		/// The list is disposed inside try so that base disposal in finally still runs if the
		/// list's Dispose throws.
		/// </summary>
		protected override void ExpliciteDispose()
		{
			try
			{
				_ProductPackagingItems.Dispose();
				_ProductPackagingItems = null;
			}
			finally
			{
				base.ExpliciteDispose();
			}
		}
		#endregion

		#region Public Properties

		/// <summary>
		/// Item for Packaging Group.
		/// </summary>
		[XmlElement("ProductPackagingItem")]
		public virtual ProductPackagingItemEntity[] ProductPackagingItems
		{
			get { return _ProductPackagingItems.ToArray(); }
			set
			{
				// This setter is also what XML deserialization uses for the ProductPackagingItem
				// elements. It clears the current items with disposeAll true before appending the
				// new array.
				_ProductPackagingItems.Clear(true);
				_ProductPackagingItems.AddRange(value);
			}
		}

		#endregion
		#region Public Methods

		IProductPackagingItemEntity[] IProductPackagingEntity.ProductPackagingItems
		{
			get
			{
				return _ProductPackagingItems.ToArrayIT();
			}
		}

		public void Add(IProductPackagingItemEntity ProductPackagingItemEntity)
		{
			_ProductPackagingItems.Add(ProductPackagingItemEntity);
		}

		public void Clear()
		{
			_ProductPackagingItems.Clear();
		}

		public bool IsEmpty
		{
			get
			{
				return _ProductPackagingItems.IsEmpty;
			}
		}

		public ProductPackagingItemEntity[] Extract()
		{
			return _ProductPackagingItems.Extract();
		}

		public IProductPackagingItemEntity[] ExtractIT()
		{
			return _ProductPackagingItems.ExtractIT();
		}

		public bool Extract(IProductPackagingItemEntity item)
		{
			return _ProductPackagingItems.ExtractIT(item);
		}

		public void Clear(bool disposeAll)
		{
			_ProductPackagingItems.Clear(disposeAll);
		}

		public IProductPackagingItemEntity[] ToArray()
		{
			return _ProductPackagingItems.ToArrayIT();
		}

		/// <summary>
		/// SyncRoot is the entity itself and IsSynchronized is false, so any locking around the
		/// items is left to callers.
		/// </summary>
		public object SyncRoot
		{
			get { return this; }
		}
		public bool IsSynchronized
		{
			get { return false; }
		}
		public int Count
		{
			get { return _ProductPackagingItems.Count; }
		}

		/// <summary>
		/// Treats exactly one item with a null or empty SKU as a placeholder that means no items.
		/// An empty list, or two or more items, gives false. ProductPackagingValidator skips its
		/// per-item checks when this returns true.
		/// </summary>
		public bool NoItemsFound()
		{
			if (_ProductPackagingItems.Count == 1
				&& STRUtils.IsNullOrEmpty(_ProductPackagingItems[0].ItemSKU))
			{
				return true;
			}
			return false;
		}

		public void AddRange(IProductPackagingItemEntity[] ProductPackagingItems)
		{
			_ProductPackagingItems.AddRangeIT(ProductPackagingItems);
		}

		#endregion
	}
}
