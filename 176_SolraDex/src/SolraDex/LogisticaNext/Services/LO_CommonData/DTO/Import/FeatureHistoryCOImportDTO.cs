/*
 * Carries one feature value recorded against a lot, a part and a part configuration for a company,
 * with an optional entity indicator. It also defines the batch type that groups such records for
 * import.
 */
using System;
using System.Runtime.Serialization;

namespace SolraDex.LogisticaNext.Services.LO_CommonData.DTO.Import
{
	[DataContract(Namespace = "")]
	public class FeatureHistoryCOImportDTO: BaseImportDTO
	{
		#region Properties

		[DataMember]
		public decimal CompanyCg18 { get; }

		[DataMember]
		public string Feature { get; }

		[DataMember]
		public string Lot { get; }

		[DataMember]
		public string Part { get; }

		[DataMember]
		public string PartConfig { get; }

		[DataMember]
		public string Value { get; }

		[DataMember]
		public Int16? IndEntity { get; }

		#endregion

		#region Constructors
		/// <summary>
		/// Every string key is required positionally and stored exactly as passed, including null.
		/// Only indEntity may be omitted, and it then stays null.
		/// </summary>
		public FeatureHistoryCOImportDTO(ImportOperationType operationType, decimal companyCg18, string feature, string lot, string part, string partConfig, string value, Int16? indEntity = null) : base(operationType)
		{
			this.CompanyCg18 = companyCg18;
			this.Feature = feature;
			this.Lot = lot;
			this.Part = part;
			this.PartConfig = partConfig;
			this.Value = value;
			this.IndEntity = indEntity;
		}

		#endregion
	}

	[DataContract(Namespace = "")]
	public class FeatureHistoryCOImportListDTO : BaseImportListDTO<FeatureHistoryCOImportDTO>
	{
		#region Constructors

		public FeatureHistoryCOImportListDTO() { }

		#endregion
	}
}
