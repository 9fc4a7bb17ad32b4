/*
 * Carries a part record with a configuration code for a company and part, with a description, a
 * long description, a note and an optional Guid, plus the batch list type.
 */
using System;
using System.Runtime.Serialization;

namespace SolraDex.LogisticaNext.Services.LO_CommonData.DTO.Import
{
	[DataContract(Namespace = "")]
	public class PartCOImportDTO : BaseImportDTO
	{
		#region Properties
		[DataMember]
		public decimal CompanyCg18 { get; }

		[DataMember]
		public string PartLo66 { get; }

		[DataMember]
		public string Config { get; }

		[DataMember]
		public string Description { get; }

		[DataMember]
		public string Longdescription { get; }

		[DataMember]
		public string Note { get; }

		[DataMember]
		public Guid? Guid { get; }
		#endregion

		#region Constructors

		/// <summary>
		/// Company, part, config and description are required, and the last three parameters
		/// default to null. Unlike its sibling records, this one names the configuration property
		/// Config rather than ConfigLo87, which matters to anything that matches by member name.
		/// </summary>
		public PartCOImportDTO(ImportOperationType operationType, decimal companyCg18, string partLo66, string config, string description, string longdescription = null, string note = null, Guid? guid = null) : base(operationType)
		{
			this.CompanyCg18 = companyCg18;
			this.PartLo66 = partLo66;
			this.Config = config;
			this.Description = description;
			this.Longdescription = longdescription;
			this.Note = note;
			this.Guid = guid;
		}
		#endregion
	}

	[DataContract(Namespace = "")]
	public class PartCOImportListDTO : BaseImportListDTO<PartCOImportDTO>
	{
		#region Constructors

		public PartCOImportListDTO() { }

		#endregion
	}
}
