/*
 * Carries a warehouse code and description for a company, with an optional FlgFisc value, plus the
 * batch list type.
 */
using System.Runtime.Serialization;

namespace SolraDex.LogisticaNext.Services.LO_CommonData.DTO.Import
{
	[DataContract(Namespace = "")]
	public class WareHouseCOImportDTO : BaseImportDTO
	{
		#region Properties
		[DataMember]
		public decimal CompanyCg18 { get; }

		[DataMember]
		public string CodDep { get; }

		[DataMember]
		public string Description { get; }

		/// <summary>
		/// Typed as nullable decimal rather than the Int16 used for flags elsewhere, so it cannot
		/// be passed an Int16? value without a conversion.
		/// </summary>
		[DataMember]
		public decimal? FlgFisc { get; }

		#endregion

		#region Constructors

		/// <summary>
		/// flgFisc has no default and the operation type comes last, so all five arguments are
		/// always passed, with null allowed for flgFisc.
		/// </summary>
		public WareHouseCOImportDTO(decimal companyCg18, string codDep, string description, decimal? flgFisc, ImportOperationType operationType) : base(operationType)
		{
			this.CompanyCg18 = companyCg18;
			this.CodDep = codDep;
			this.Description = description;
			this.FlgFisc = flgFisc;
		}
		#endregion
	}

	[DataContract(Namespace = "")]
	public class WareHouseCOImportListDTO : BaseImportListDTO<WareHouseCOImportDTO>
	{
		#region Constructors

		public WareHouseCOImportListDTO() { }

		#endregion
	}
}
