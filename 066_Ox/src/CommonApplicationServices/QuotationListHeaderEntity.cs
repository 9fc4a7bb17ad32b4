/*
 * Holds list header values: a descending-order flag and an optional start and end date, each
 * stored as given.
 */
namespace Ox.CommonApplicationServices
{
	using System;
	using System.Xml.Serialization;
	using Ox.Sys.JalsaLio.Entity;
	using Ox.CommonApplicationServices.Contracts;




	/// <summary>
	/// Liste des quotes
	/// </summary>
	[Serializable]
	[XmlRoot("QuotationList")]
	public class QuotationListHeaderEntity:BaseEntity, IQuotationListHeaderEntity
	{

		/// <summary>
		/// SetOrderDesc reads and writes setQuotationDesc, which defaults to false; the two dates
		/// are never compared, so an end before the start is kept.
		/// </summary>
		private bool setQuotationDesc = false;
		private DateTime? startDate;
		private DateTime? endDate;

		public bool SetOrderDesc
		{
			get { return this.setQuotationDesc; }
			set { this.setQuotationDesc = value; }
		}

		public DateTime? StartDate
		{
			get { return this.startDate; }
			set { this.startDate = value; }
		}

		public DateTime? EndDate
		{
			get { return this.endDate; }
			set { this.endDate = value; }
		}



		internal QuotationListHeaderEntity()
		{
		}

	}
}
