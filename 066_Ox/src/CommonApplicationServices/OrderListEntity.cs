using System;
using System.Linq;
using System.Collections.Generic;
using Ox.Sys.JalsaLio.Entity;
using Ox.CommonApplicationServices.Contracts;
using System.Xml.Serialization;
using Ox.Framework.Sys.Utils;
using Ox.Sys.JalsaLio;

namespace Ox.CommonApplicationServices
{
    /// <summary>
    /// Class OrderListEntity.
    /// </summary>
    [Serializable]
    [XmlRoot("OrderList")]
    [ServiceValidator(typeof(OrderListValidator))]
    public class OrderListEntity : OrderListHeaderEntity, IOrderListEntity
    {
        /// <pdm.element name="OrderId" />
        List<OrderIdEntity> orderList;

        /// <summary>
        /// Prevents a default instance of the OrderListEntity class from being created.
        /// </summary>
        internal OrderListEntity() : base()
        {
            // The list is created here so the getter and setter never see null.
            orderList = new List<OrderIdEntity>();
        }

        /// <summary>
        /// Disposes the base part first, then every order id held in the list.
        /// </summary>
        protected override void ExpliciteDispose()
        {
            base.ExpliciteDispose();
            orderList.DisposeAll();
        }

        /// <summary>
        /// Gets the order list.
        /// </summary>
        /// <value>The order list.</value>
        [XmlArray("OrderIDs")]
        [XmlArrayItem("OrderID", typeof(OrderIdEntity))]
        public OrderIdEntity[] OrderList
        {
            // Returns a copy; changing the returned array does not change the entity.
            get { return orderList.ToArray(); }
            // Replacing the list disposes the previous items that the new array does not hold, so
            // a caller must not keep using them; a null value makes AddRange throw after the old
            // items are already cleared.
            set { orderList.ClearAndDispose(value); orderList.AddRange(value); }
        }

        /// <summary>
        /// Gets the order list.
        /// </summary>
        /// <value>The order list.</value>
        IOrderIdEntity[] IOrderListEntity.OrderList { get { return OrderList; } }

    }
}
