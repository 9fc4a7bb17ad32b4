using System;
using System.Collections.Generic;
using System.Xml.Serialization;
using Ox.Framework.Sys.Utils;
using Ox.Sys;
using Ox.Sys.JalsaLio.Entity;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Entity.OxCollections;
using Ox.Sys.JalsaLio.Entity.OxCollections.OxGeneric;
using Ox.CommonApplicationServices.Contracts;


namespace Ox.CommonApplicationServices {
	#region OrderProgressStateLogsEntity

	/// <summary>
	/// Models a list of logs regarding the progression an item's status
	/// </summary>
	[Serializable, XmlRoot("OrderProgressStateLogList")]
	public class OrderProgressStateLogsEntity : OxObject, IOrderProgressStateLogsEntity {

		/// <summary>
		/// The list owns its history entries: they are disposed when the list is replaced and when
		/// this object is disposed.
		/// </summary>
		private List<OrderProgressStateHistoryEntity> orderProgressStateHistoryList;

        
		#region internal members

		/// <summary>
		/// default internal Constructor
		/// </summary>
		internal OrderProgressStateLogsEntity() : base() { orderProgressStateHistoryList = new List<OrderProgressStateHistoryEntity>(); }

		#endregion

        /// <summary>
        /// free ressources
        /// </summary>
        protected override void ExpliciteDispose() {
            // The base is disposed before the entries; keep this order unless base clean-up comes
            // to need them.
            base.ExpliciteDispose();
            orderProgressStateHistoryList.DisposeAll();
        }

		/// <summary>
		/// Gets or sets an array of the status-change history
		/// </summary>
		[XmlArray("OrderProgressStateLogs")]
		[XmlArrayItem("OrderProgressStateHistoryEntity", typeof(OrderProgressStateHistoryEntity))]
		public OrderProgressStateHistoryEntity[] OrderProgressStateLogList { get { return orderProgressStateHistoryList.ToArray(); } set { orderProgressStateHistoryList.ClearAndDispose(value); orderProgressStateHistoryList.AddRange(value); } }

		/// <summary>
		/// Gets the array of the status-change history
		/// </summary>
		IOrderProgressStateHistoryEntity[] Ox.CommonApplicationServices.Contracts.IOrderProgressStateLogsEntity.OrderProgressStateHistoryList {
			// Each read copies the list into a new array, so changes to the returned array are not
			// kept.
			get { return this.OrderProgressStateLogList; }
		}
	}

	#endregion
}
