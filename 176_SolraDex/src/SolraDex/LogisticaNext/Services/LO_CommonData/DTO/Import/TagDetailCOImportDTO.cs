/*
 * Carries a tag detail to import, keyed by company, type code and code, with a description.
 * Optional links to a part, configuration, lot and reference code, and an optional note, may be
 * added. It also defines the batch list type.
 */
using System;
using System.Runtime.Serialization;

namespace SolraDex.LogisticaNext.Services.LO_CommonData.DTO.Import
{
	[DataContract(Namespace = "")]
	public class TagDetailCOImportDTO : BaseImportDTO
	{
		#region Properties

		[DataMember]
		public decimal CompanyCg18 { get; }

		[DataMember]
		public string TypeCode { get; }

		[DataMember]
		public string Code { get; }

		[DataMember]
		public string Description { get; }

		[DataMember]
		public string Note { get; }

		[DataMember]
		public string PartLo66 { get; }

		[DataMember]
		public string ConfigLo87 { get; }

		[DataMember]
		public string LotLo4g { get; }

		[DataMember]
		public string RefCode { get; }
		#endregion

		#region Constructors

		/// <summary>
		/// The operation type is the fifth argument, after description. The optional parameters
		/// also differ from the property order, with note last. For example, naming only partLo66
		/// leaves configLo87, lotLo4g, refCode and note null.
		/// </summary>
		public TagDetailCOImportDTO(decimal companyCg18, string typeCode, string code, string description, ImportOperationType operationType, string partLo66 = null, string configLo87 = null, string lotLo4g = null, string refCode = null, string note = null) : base(operationType)
		{
			this.CompanyCg18 = companyCg18;
			this.TypeCode = typeCode;
			this.Code = code;
			this.Description = description;
			this.PartLo66 = partLo66;
			this.ConfigLo87 = configLo87;
			this.LotLo4g = lotLo4g;
			this.RefCode = refCode;
			this.Note = note;
		}
		#endregion
	}

	[DataContract(Namespace = "")]
	public class TagDetailCOImportListDTO : BaseImportListDTO<TagDetailCOImportDTO>
	{
		#region Constructors

		public TagDetailCOImportListDTO() { }

		#endregion
	}
}
