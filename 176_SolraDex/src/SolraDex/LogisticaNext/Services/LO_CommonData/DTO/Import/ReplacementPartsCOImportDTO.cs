/*
 * Carries a replacement link for import. An effective part and option pair is linked to a SOST
 * part and option pair within one company, on an optional date. It also defines the batch list
 * type.
 */
using System;
using System.Runtime.Serialization;

namespace SolraDex.LogisticaNext.Services.LO_CommonData.DTO.Import
{
	#region Replacement Parts

	/// <summary>
	/// Like the batch container, this class carries a DataContract attribute.
	/// </summary>
	[DataContract(Namespace = "")]
	public class ReplacementPartsCOImportDTO : BaseImportDTO
	{
		#region Properties

		[DataMember]
		public decimal mG85_DITTA_CG18 { get; }
		[DataMember]
		public string mG85_CODARTEFF_MG66 { get; }

		[DataMember]
		public string mG85_OPZIONEEFF_MG5E { get; }
		[DataMember]
		public string mG85_CODARTSOST_MG66 { get; }
		[DataMember]
		public string mG85_OPZIONESOST_MG5E { get; }
		[DataMember]
		public DateTime? mG85_DATASOST { get; }

		#endregion

		#region Constructors

		/// <summary>
		/// MasterPartEff and PartEff fill the EFF pair, and MasterPartSos and PartSos fill the SOST
		/// pair. SosDate becomes mG85_DATASOST and stays null when omitted.
		/// </summary>
		public ReplacementPartsCOImportDTO(ImportOperationType operationType, decimal CompanyCg18, string MasterPartEff, string PartEff, string MasterPartSos, string PartSos, DateTime? SosDate = null) : base(operationType)
		{
			this.mG85_DITTA_CG18 = CompanyCg18;
			this.mG85_CODARTEFF_MG66 = MasterPartEff;
			this.mG85_OPZIONEEFF_MG5E = PartEff;
			this.mG85_CODARTSOST_MG66 = MasterPartSos;
			this.mG85_OPZIONESOST_MG5E = PartSos;
			this.mG85_DATASOST = SosDate;
		}

		#endregion
	}

	[DataContract(Namespace = "")]
	public class ReplacementPartsCOImportListDTO : BaseImportListDTO<ReplacementPartsCOImportDTO>
	{
		#region Constructors

		public ReplacementPartsCOImportListDTO() { }

		#endregion
	}

	#endregion
}
