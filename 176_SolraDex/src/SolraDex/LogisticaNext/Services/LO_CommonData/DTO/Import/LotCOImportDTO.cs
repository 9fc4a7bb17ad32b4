/*
 * Carries a lot to import for a company, part and configuration. It includes a description, a
 * supplier lot, optional creation, expiry, retest and made dates, a note and an optional Guid. It
 * also defines the batch type for lists of lots.
 */
using System;
using System.Runtime.Serialization;

namespace SolraDex.LogisticaNext.Services.LO_CommonData.DTO.Import
{
	[DataContract(Namespace = "")]
	public class LotCOImportDTO : BaseImportDTO
	{
		#region Properties
		[DataMember]
		public decimal CompanyCg18 { get; }

		[DataMember]
		public string PartLo66 { get; }

		[DataMember]
		public string ConfigLo87 { get; }

		[DataMember]
		public string Lot { get; }

		[DataMember]
		public string Description { get; }

		[DataMember]
		public DateTime? Credate { get; }

		[DataMember]
		public DateTime? Expdate { get; }

		[DataMember]
		public string Note { get; }

		[DataMember]
		public Guid? Guid { get; }

		[DataMember]
		public DateTime? Retestdate { get; }

		[DataMember]
		public DateTime? Madedate { get; }

		[DataMember]
		public string SuppLot { get; }

		#endregion

		#region Constructors

		/// <summary>
		/// The operation type comes last and no parameter has a default, so every value must be
		/// passed, even a null date. suppLot sits right after description in the arguments but is
		/// assigned last, so callers must follow the parameter order rather than the property
		/// order.
		/// </summary>
		public LotCOImportDTO(decimal companyCg18, string partLo66, string configLo87, string lot, string description, string suppLot, DateTime? credate, DateTime? expdate, string note, Guid? guid, DateTime? retestdate, DateTime? madedate, ImportOperationType operationType) : base(operationType)
		{
			this.CompanyCg18 = companyCg18;
			this.PartLo66 = partLo66;
			this.ConfigLo87 = configLo87;
			this.Lot = lot;
			this.Description = description;
			this.Credate = credate;
			this.Expdate = expdate;
			this.Note = note;
			this.Guid = guid;
			this.Retestdate = retestdate;
			this.Madedate = madedate;
			this.SuppLot = suppLot;
		}
		#endregion
	}

	[DataContract(Namespace = "")]
	public class LotCOImportListDTO : BaseImportListDTO<LotCOImportDTO>
	{
		#region Constructors

		public LotCOImportListDTO() { }

		#endregion
	}
}
