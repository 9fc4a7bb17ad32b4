/*
 * Describes a feature to import, with its description, a list of options and two optional
 * indicators, plus its batch type.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace SolraDex.LogisticaNext.Services.LO_CommonData.DTO.Import
{
	[DataContract(Namespace = "")]
	public class FeatureCOImportDTO : BaseImportDTO
	{
		#region Properties

		[DataMember]
		public string Description { get; }

		[DataMember]
		public List<string> Options { get; }

		[DataMember]
		public Int16? IndType { get; }

		[DataMember]
		public Int16? IndEntity { get; }

		#endregion

		#region Constructors

		public FeatureCOImportDTO(ImportOperationType operationType, decimal companyCg18, string description, List<string> options, Int16? indType = null, Int16? indEntity = null) : base(operationType)
		{
			this.Description = description;
			// A null options argument becomes an empty list, so Options is never null after
			// construction and can be enumerated without a check.
			this.Options = options ?? new List<string>();
			this.IndType = indType;
			this.IndEntity = indEntity;
		}

		#endregion
	}

	[DataContract(Namespace = "")]
	public class FeatureCOImportListDTO : BaseImportListDTO<FeatureCOImportDTO>
	{
		#region Constructors

		public FeatureCOImportListDTO() { }

		#endregion
	}
}
