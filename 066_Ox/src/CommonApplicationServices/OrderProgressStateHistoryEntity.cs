using System;
using System.ComponentModel;
using System.Xml.Serialization;
using Ox.Framework.Sys.Utils;
using Ox.Sys.JalsaLio.Entity;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Entity.OxCollections;
using Ox.Sys.JalsaLio.Entity.OxCollections.OxGeneric;
using Ox.CommonApplicationServices.Contracts;


namespace Ox.CommonApplicationServices {
	#region OrderProgressStateHistoryEntity

	/// <summary>
	/// Stores a message from the administrator to the customer about an order
	/// </summary>
	[Serializable, XmlRoot("OrderProgressStateHistory"), TypeConverter(typeof(ExpandableObjectConverter))]

	public class OrderProgressStateHistoryEntity : ValnetiaEntity, IOrderProgressStateHistoryEntity {

		#region LocalVariables
		/// <summary>
		/// Value-typed fields default to zero, DateTime.MinValue and false, so a missing element
		/// cannot be told apart from an explicit default value.
		/// </summary>
		int orderID;
		DateTime date;
		string comment;
		bool published;
		string fileAttachment;
		/// <summary>
		/// ProgressStateName is kept separately from the per-language names, and no code here
		/// copies values between them, so each must be set on its own.
		/// </summary>
		string progressStateName;
		string progressStateNameEN;
		string progressStateNameES;
		string progressStateNameIT;
		string progressStateNameNL;
		string progressStateNameDE;
		string progressStateNameCA;
		/// <summary>
		/// Kept as free text; this class applies no format or validation to it.
		/// </summary>
		string color;
		#endregion

        /// <summary>
        /// Progress state name in english
        /// </summary>
        public string ProgressStateNameEN { get { return progressStateNameEN; } set { progressStateNameEN = value; } }
        /// <summary>
        /// Progress state name in Spanish
        /// </summary>
        public string ProgressStateNameES { get { return progressStateNameES; } set { progressStateNameES = value; } }
        /// <summary>
        /// Progress state name in Italian
        /// </summary>
        public string ProgressStateNameIT { get { return progressStateNameIT; } set { progressStateNameIT = value; } }
        /// <summary>
        /// Progress state name in Dutch
        /// </summary>
        public string ProgressStateNameNL { get { return progressStateNameNL; } set { progressStateNameNL = value; } }
        /// <summary>
        /// Progress state name in German
        /// </summary>
        public string ProgressStateNameDE { get { return progressStateNameDE; } set { progressStateNameDE = value; } }
        /// <summary>
        /// Progress state name in Catalan
        /// </summary>
        public string ProgressStateNameCA { get { return progressStateNameCA; } set { progressStateNameCA = value; } }

        /// <summary>
        /// Gets or sets the color associated with the order progress state
        /// </summary>
        public string Color { get { return this.color; } set { this.color = value; } }

		/// <summary>
		/// Gets or sets the order ID
		/// </summary>
		public int OrderID { get { return orderID; } set { orderID = value; } }

		/// <summary>
		/// Gets or sets the progress state's creation date
		/// </summary>
		public DateTime Date { get { return date; } set { date = value; } }

		/// <summary>
		/// Gets or sets the progress state's name
		/// </summary>
		public string ProgressStateName { get { return progressStateName; } set { progressStateName = value; } }

		/// <summary>
		/// Gets or sets the progress state's description
		/// </summary>
		public string Comment { get { return comment; } set { comment = value; } }

		/// <summary>
		/// Gets or sets the published flag
		/// </summary>
		public bool Published { get { return published; } set { published = value; } }

		/// <summary>
		/// Gets or sets the progress state's file attachment
		/// </summary>
		public string FileAttachment { get { return fileAttachment; } set { fileAttachment = value; } }

		#region internal members

		/// <summary>
		/// default internal constructor
		/// </summary>
		internal OrderProgressStateHistoryEntity() : base() { }

		#endregion
	}

	#endregion
}
