using System;
using System.Collections.Generic;
using System.Xml.Serialization;
using Ox.Framework.Sys.Utils;
using Ox.CommonApplicationServices.Contracts;
using Ox.CommonApplicationServices.Contracts.Messages;
using Ox.Sys.JalsaLio.Entity;
namespace Ox.CommonApplicationServices
{
	/// <summary>
	/// Represents a list of order Id.
	/// </summary>
	[Serializable()]
	[XmlRoot("OrderIdList")]
	public class OrderIdListEntity : BaseEntity, IOrderIdListEntity
	{
		#region Attributes

		private List<OrderIdEntity> orderIdList;
		#endregion

		#region Constructors

		internal OrderIdListEntity()
			: base()
		{
			orderIdList = new List<OrderIdEntity>();
		}

		protected override void ExpliciteDispose()
		{
			base.ExpliciteDispose();
            // The ids are disposed after the base dispose has run.
            CollectionUtils.DisposeAll(OrderIdList);
		}
		#endregion

		#region Public Properties

		/// <summary>
		/// Gets or sets the order id list.
		/// </summary>
		[XmlArray("OrderIDs")]
		[XmlArrayItem("OrderID", typeof(OrderIdEntity))]
		public OrderIdEntity[] OrderIdList
		{
			get
			{
				// Returns a copy; changing the array does not change the list.
				return orderIdList.ToArray();
			}
			set
			{
                // The old ids that are not in the new array are disposed after it is added.
                List<OrderIdEntity> oldIds = new List<OrderIdEntity>(orderIdList);
                orderIdList.Clear();
				orderIdList.AddRange(value);
                oldIds.RemoveAll(item => orderIdList.Exists(newItem => ReferenceEquals(newItem, item)));
                CollectionUtils.ClearAndDispose(oldIds);
			}
		}

		#endregion

		#region Public Methods

		public void RemoveItem(OrderIdEntity orderIdEntity)
		{
			// Removes only the first equal entry; nothing happens if it is absent.
			orderIdList.Remove(orderIdEntity);
		}

		IOrderIdEntity[] IOrderIdListEntity.OrderIdList
		{
			get { return OrderIdList; }
		}
		#endregion
	}
}
