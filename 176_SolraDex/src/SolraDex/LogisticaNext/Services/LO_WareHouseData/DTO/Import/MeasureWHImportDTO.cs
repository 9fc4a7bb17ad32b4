/*
 * Carries a warehouse unit of measure to import. It is identified by an Int16 number and a unit
 * code, with a description and optional ordinal and decimal-digit values. It also defines the
 * batch list type, built on the base types from the common import namespace.
 */
using System;
using System.Runtime.Serialization;
using SolraDex.LogisticaNext.Services.LO_CommonData.DTO.Import;

namespace SolraDex.LogisticaNext.Services.LO_WareHouseData.DTO.Import
{
	#region WHMeasure

	[DataContract(Namespace = "")]
	public class MeasureWHImportDTO : BaseImportDTO
	{
		#region Properties

		/// <summary>
		/// A non-nullable Int16, so it is always present and limited to -32768 through 32767.
		/// </summary>
		[DataMember]
		public Int16 Measure { get; }

		[DataMember]
		public string Um { get; }

		[DataMember]
		public string Description { get; }

		[DataMember]
		public Int16? Ordinal { get; }

		[DataMember]
		public Int16? Decimaldigit { get; }

		#endregion

		#region Constructors

		/// <summary>
		/// Ordinal and decimaldigit may be omitted and then stay null, which is distinct from 0.
		/// </summary>
		public MeasureWHImportDTO(ImportOperationType operationType, Int16 measure, string um, string description, Int16? ordinal = null, Int16? decimaldigit = null) : base(operationType)
		{
			this.Measure = measure;
			this.Um = um;
			this.Description = description;
			this.Ordinal = ordinal;
			this.Decimaldigit = decimaldigit;
		}

		#endregion
	}

	[DataContract(Namespace = "")]
	public class MeasureWHImportListDTO : BaseImportListDTO<MeasureWHImportDTO>
	{
		#region Constructors

		public MeasureWHImportListDTO() { }

		#endregion
	}

	#endregion
}
