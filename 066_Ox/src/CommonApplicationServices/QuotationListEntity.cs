namespace Ox.CommonApplicationServices
{
	using Ox.Sys.JalsaLio;
	using System;
	using System.Collections.Generic;
	using System.Xml.Serialization;
	using Ox.Framework.Sys.Utils;
	using Ox.CommonApplicationServices.Contracts;

	/// <summary>
	/// Liste des quotes
	/// </summary>
	[Serializable]
	[ServiceValidator(typeof(QuotationListValidator))]
	[XmlRoot("QuotationList")]
	public class QuotationListEntity : QuotationListHeaderEntity, IQuotationListEntity
	{
	
		private List<QuotationIdEntity> quotationList;

		internal QuotationListEntity()
		{
			this.quotationList = new List<QuotationIdEntity>();
		}

		/// <summary>
		/// The base is disposed first, then the owned identifier entries.
		/// </summary>
		protected override void ExpliciteDispose()
		{
			base.ExpliciteDispose();
			this.quotationList.DisposeAll();
		}


		[XmlArray("QuotationIDs")]
		[XmlArrayItem("QuotationID", Type = typeof(QuotationIdEntity))]
		public QuotationIdEntity[] QuotationList
		{
			// Returns a copy; changes to the array do not touch the stored list.
			get { return this.quotationList.ToArray(); }
			// Assigning a new array disposes the existing identifier entries that it does not hold
			// before copying in the new ones.
			set { this.quotationList.ClearAndDispose(value); this.quotationList.AddRange(value); }
		}

		IQuotationIdEntity[] IQuotationListEntity.QuotationList
		{
			get { return this.QuotationList; }
		}
	}
}
