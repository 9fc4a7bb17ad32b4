/*
 * Defines the record for importing an alternative-part link and the batch that carries many such
 * records. Each record holds a company number, an effective part and option pair, an alternative
 * part and option pair, and an optional flag. The properties have no setters, so these values are
 * fixed by the constructor.
 */
using System;
using System.Runtime.Serialization;

namespace SolraDex.LogisticaNext.Services.LO_CommonData.DTO.Import
{
	#region Alternative Parts

	/// <summary>
	/// This class carries a DataContract attribute, so its DataMember attributes are applied the
	/// way they are on the other attributed classes.
	/// </summary>
	[DataContract(Namespace = "")]
	public class AlternativePartsCOImportDTO : BaseImportDTO
	{
		#region Properties

		[DataMember]
		public decimal mG84_DITTA_CG18 { get; }
		[DataMember]
		public string mG84_CODARTEFF_MG66 { get; }
		[DataMember]
		public string mG84_OPZIONEEFF_MG5E { get; }
		[DataMember]
		public string mG84_CODARTALT_MG66 { get; }
		[DataMember]
		public string mG84_OPZIONEALT_MG5E { get; }
		[DataMember]
		public Int16? mG84_FLGALTERDIBA { get; }

		#endregion

		#region Constructors

		/// <summary>
		/// Parameters map by position. MasterPartEff and PartEff fill the EFF pair, MasterPartAlt
		/// and PartAlt fill the ALT pair, and an omitted FlgAlterDiBa stays null.
		/// </summary>
		public AlternativePartsCOImportDTO(ImportOperationType operationType, decimal CompanyCg18, string MasterPartEff, string PartEff, string MasterPartAlt, string PartAlt, Int16? FlgAlterDiBa = null) : base(operationType)
		{
			this.mG84_DITTA_CG18 = CompanyCg18;
			this.mG84_CODARTEFF_MG66 = MasterPartEff;
			this.mG84_OPZIONEEFF_MG5E = PartEff;
			this.mG84_CODARTALT_MG66 = MasterPartAlt;
			this.mG84_OPZIONEALT_MG5E = PartAlt;
			this.mG84_FLGALTERDIBA = FlgAlterDiBa;
		}

		#endregion
	}

	[DataContract(Namespace = "")]
	public class AlternativePartsCOImportListDTO : BaseImportListDTO<AlternativePartsCOImportDTO>
	{
		#region Constructors

		public AlternativePartsCOImportListDTO() { }

		#endregion
	}

	#endregion
}
