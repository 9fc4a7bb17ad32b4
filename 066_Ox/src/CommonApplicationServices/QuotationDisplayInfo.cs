/*
 * Carries summary data for quotations and a list that holds several of them.
 * QuotationSummaryEntity adds a date, billing names and nullable money totals to
 * QuotationIdEntity, each tagged with a ServicePropertyInfos Order value.
 * QuotationSummaryListEntity keeps the summaries in a private List and hands out array copies
 * through both its public property and IQuotationSummaryListEntity. It also owns disposal of the
 * items: replacing the array disposes only the summaries left out, and disposing the list disposes
 * the rest after base disposal.
 */
using System;
using System.ComponentModel;
using System.Collections.Generic;
using System.Xml.Serialization;
using Ox.CommonApplicationServices;
using Ox.CommonApplicationServices.ValidatorClasses;
using Ox.Framework.Sys;
using Ox.Framework.Sys.Utils;
using Ox.Sys.JalsaLio.Entity;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Entity.OxCollections;
using Ox.Sys.JalsaLio.Entity.OxCollections.OxGeneric;
using Ox.CommonApplicationServices;
using Ox.Framework.Sys.Utils;
using Ox.CommonApplicationServices.ValidatorClasses;
using Ox.Framework.Sys;
using Ox.Framework.Sys.Utils;
using Ox.Sys.JalsaLio.Entity;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Entity.OxCollections;
using Ox.Sys.JalsaLio.Entity.OxCollections.OxGeneric;
using Ox.Sys.JalsaLio.Entity.OxEntity.ComplexCollections;
using Ox.CommonApplicationServices.Contracts;
using Ox.CommonApplicationServices;
using Ox.CommonApplicationServices.Contracts;
using QuotationNumberType = System.String;
using QuotationIDType = System.Int32;
using OrderIDType = System.Int32;

namespace Ox.CommonApplicationServices {
	#region QuotationSummaryEntity

	/// <summary>
	/// Provides extended info on a quotation
	/// </summary>


	[Serializable, XmlRoot("QuotationSummary"), XmlInclude(typeof(QuotationEntity)), TypeConverter(typeof(ExpandableObjectConverter))]
	public class QuotationSummaryEntity : QuotationIdEntity, IQuotationSummaryEntity {

		#region Private members

		/// <summary>
		/// All values are nullable, so an absent value stays null rather than reading as zero or
		/// false. Nothing in this class computes one total from another.
		/// </summary>
		private DateTime? date;
        private double? netAmountDue;
		private string billingFirstName;
		private string billingLastName;
        private bool? followUp;
		private double? subTotalNetVATExcluded;
        private double? subTotalVAT;
		private double? shippingPriceTaxExcl;
		private double? shippingVATAmount;

		#endregion

		#region Public members

		/// <summary>
		/// Provides the order's date
		/// </summary>
        [ServicePropertyInfos(Order = 1)]
		public DateTime? Date { get { return date; } set { date = value; } }

		/// <summary>
		/// Provides the first name of the user institutional
		/// </summary>
        [ServicePropertyInfos(Order = 5)]
		public string BillingFirstName { get { return billingFirstName; } set { billingFirstName = value; } }

		/// <summary>
		/// Provides the last name of the user institutional
		/// </summary>
        [ServicePropertyInfos(Order=6)]
		public string BillingLastName { get { return billingLastName; } set { billingLastName = value; } }

        /// <summary>
        /// Provides the total VAT on the order
        /// </summary>
        [ServicePropertyInfos(Order = 52)]
        public double? SubTotalVAT { get { return subTotalVAT; } set { subTotalVAT = value; } }

        /// <summary>
        /// Order values in this class run 1, 5, 6, 52, 59, 61, 62, 85 and 87 and are not
        /// contiguous. Declaration order also differs from them, since SubTotalVAT (52) is declared
        /// before this property (59).
        /// </summary>
        [ServicePropertyInfos(Order = 59)]
        public double? ShippingPriceTaxExcl { get { return shippingPriceTaxExcl; } set { shippingPriceTaxExcl = value; } }

        [ServicePropertyInfos(Order = 61)]
        public double? NetAmountDue { get { return netAmountDue; } set { netAmountDue = value; } }

        [ServicePropertyInfos(Order = 62)]
        public double? ShippingVATAmount { get { return shippingVATAmount; } set { shippingVATAmount = value; } }


        [ServicePropertyInfos(Order = 85)]
        public bool? FollowUp { get { return followUp; } set { followUp = value; } }

        [ServicePropertyInfos(Order = 87)]
        public double? SubTotalNetVATExcluded { get { return subTotalNetVATExcluded; } set { subTotalNetVATExcluded = value; } }

		#endregion
		/// <summary>
		/// default ctor
		/// </summary>
		internal QuotationSummaryEntity() : base() {}

	}

	#endregion

	#region QuotationSummaryListEntity

	/// <summary>
	/// Manages a list that provides extended info on multiple quotations
	/// </summary>
    [Serializable]
    [XmlRoot("QuotationSummaryList")]
    [ServiceValidator(typeof(QuotationListValidator))]
	public class QuotationSummaryListEntity : QuotationListHeaderEntity, IQuotationSummaryListEntity {

		/// <summary>
		/// Backing store for QuotationList. Its setter matches items by Array.IndexOf: with current
		/// [A, B] and new [B, C], only A is disposed. The list is then cleared and becomes [B, C],
		/// so B survives undisposed.
		/// </summary>
		private List<QuotationSummaryEntity> quotationList;

        /// <summary>
        /// free ressources
        /// </summary>
        protected override void ExpliciteDispose() {
            // Base disposal runs before the held summaries are disposed.
            base.ExpliciteDispose();
            // QuotationList goes through the getter, so DisposeAll receives a fresh array copy and
            // the private list keeps its references to the disposed items.
            CollectionUtils.DisposeAll(QuotationList);
        }
        /// <summary>
        /// Constructor
        /// </summary>
        internal QuotationSummaryListEntity() : base() {
			// Created once here and never reassigned, so the setter and ExpliciteDispose always
			// work on this same instance.
			quotationList = new List<QuotationSummaryEntity>();
		}

		/// <summary>
		/// Gets or sets the item's quotations list
		/// </summary>
		
		[XmlArray("QuotationSummaries")]
		[XmlArrayItem("QuotationSummary", typeof(QuotationSummaryEntity))]
		public QuotationSummaryEntity[] QuotationList { get { return quotationList.ToArray(); } set { CollectionUtils.DisposeAll(quotationList.FindAll(delegate(QuotationSummaryEntity q) { return value == null || Array.IndexOf(value, q) < 0; }).ToArray()); quotationList.Clear();  quotationList.AddRange(value); } }

		/// <summary>
		/// Provides the item's quotations list
		/// </summary>
		IQuotationSummaryEntity[] IQuotationSummaryListEntity.QuotationSummaryList {
			// The QuotationSummaryEntity[] copy is returned as IQuotationSummaryEntity[] through
			// array covariance. Writing an element of another type into it throws
			// ArrayTypeMismatchException, and writes never reach the private list.
			get { return this.QuotationList; }
		}

	}

	#endregion
}
