/*
 * Carries one AnagraficaGenerale record as a data contract. It holds flat scalar fields, plus a
 * nested StatoEsteroCODTO and an array of IndirizzoCODTO whose items carry their own
 * TipologiaIndirizzoCODTO arrays, so one instance serializes as a three-level tree. Element names
 * come from the property names, so renaming a property changes the wire format. Value-type members
 * without ? are always emitted, as 0 or Guid.Empty when never set. When deserialized, nested
 * objects and arrays absent from the payload stay null, so consumers must handle both null and
 * empty Indirizzi.
 */
using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.FenriVia.CO_TabelleModulo.DTO
{
	/// <summary>
	/// With Namespace set to empty, elements carry no XML namespace, like every other DTO in this
	/// module.
	/// </summary>
	[DataContract(Namespace = "")]
	public class AnagraficaGeneraleCODTO : BaseDTO
	{
		/// <summary>
		/// Left empty. DataContractSerializer does not call constructors when deserializing, so
		/// initialization placed here would not reach received instances.
		/// </summary>
		public AnagraficaGeneraleCODTO()
		{
		}

		[DataMember]
		public string Alias { get; set; }

		/// <summary>
		/// This is the only 64-bit integer member, and null means no value was supplied.
		/// </summary>
		[DataMember]
		public long? AuidAu04 { get; set; }

		[DataMember]
		public string Cap { get; set; }

		[DataMember]
		public string Capcor { get; set; }

		[DataMember]
		public string Capfisc { get; set; }

		[DataMember]
		public string Cellnum { get; set; }

		/// <summary>
		/// This is a non-nullable Guid, so an unassigned value goes out as Guid.Empty and cannot be
		/// told apart from an explicitly empty one.
		/// </summary>
		[DataMember]
		public System.Guid Cg16Guid { get; set; }

		[DataMember]
		public string Citta { get; set; }

		[DataMember]
		public string Cittacor { get; set; }

		[DataMember]
		public string Cittafisc { get; set; }

		[DataMember]
		public string CodiceFiscale { get; set; }

		/// <summary>
		/// Codice is an int here, while most numeric codes in this record are decimal.
		/// </summary>
		[DataMember]
		public int Codice { get; set; }

		[DataMember]
		public string CodiceCg15 { get; set; }

		[DataMember]
		public decimal? CodiceCgc0 { get; set; }

		[DataMember]
		public decimal? CodicecorCg07 { get; set; }

		[DataMember]
		public string Codiceident { get; set; }

		[DataMember]
		public string Cognome { get; set; }

		[DataMember]
		public string ComfisCg01 { get; set; }

		[DataMember]
		public string Comnascita { get; set; }

		[DataMember]
		public string ComnascitaCg01 { get; set; }

		/// <summary>
		/// All date members are nullable, so a missing date stays null rather than becoming
		/// DateTime.MinValue.
		/// </summary>
		[DataMember]
		public System.DateTime? Datacerved { get; set; }

		[DataMember]
		public System.DateTime? Datanascita { get; set; }

		[DataMember]
		public System.DateTime? Datavalid { get; set; }

		[DataMember]
		public System.DateTime? Dtfinepec { get; set; }

		[DataMember]
		public System.DateTime? Dtiniziopec { get; set; }

		[DataMember]
		public string EmailPec { get; set; }

		[DataMember]
		public string Faxnum { get; set; }

		/// <summary>
		/// The Flg and Ind members mix decimal and byte types, and none is nullable, so an unset
		/// flag is sent as 0. Byte members fail to deserialize above 255, while decimal ones accept
		/// any number.
		/// </summary>
		[DataMember]
		public decimal FlgAnagval { get; set; }

		[DataMember]
		public byte FlgFattpa { get; set; }

		[DataMember]
		public decimal FlgNoblacklist { get; set; }

		[DataMember]
		public decimal FlgOmonimo { get; set; }

		[DataMember]
		public decimal FlgPrsfis { get; set; }

		[DataMember]
		public decimal? IdmediaCg99 { get; set; }

		[DataMember]
		public decimal Indaggcf { get; set; }

		[DataMember]
		public byte Indelenchimov3000 { get; set; }

		[DataMember]
		public string Indemail { get; set; }

		[DataMember]
		public string IndFiscale { get; set; }

		[DataMember]
		public string IndFiscaleEX { get; set; }

		[DataMember]
		public decimal Indgestlottofe { get; set; }

		[DataMember]
		public string IndirCor { get; set; }

		[DataMember]
		public string IndirCorEX { get; set; }

		[DataMember]
		public string IndirizzoCO { get; set; }

		[DataMember]
		public string IndirizzoEX { get; set; }

		[DataMember]
		public decimal Indsoggrit { get; set; }

		[DataMember]
		public string Indweb { get; set; }

		[DataMember]
		public System.DateTime? Lastchange { get; set; }

		[DataMember]
		public string Nome { get; set; }

		[DataMember]
		public string Partiva { get; set; }

		[DataMember]
		public string PartivaEst { get; set; }

		[DataMember]
		public string Prov { get; set; }

		[DataMember]
		public string Provcor { get; set; }

		[DataMember]
		public string Provfisc { get; set; }

		[DataMember]
		public string Provnascita { get; set; }

		[DataMember]
		public string RagioneSociale { get; set; }

		[DataMember]
		public string Ragsoanagex { get; set; }

		[DataMember]
		public string Ragsocor { get; set; }

		[DataMember]
		public string Ragsocorex { get; set; }

		[DataMember]
		public string Ragsofisc { get; set; }

		[DataMember]
		public string Ragsofiscex { get; set; }

		[DataMember]
		public int? RapazestCg16 { get; set; }

		/// <summary>
		/// Sesso is a non-nullable decimal, so an unset value is sent as 0.
		/// </summary>
		[DataMember]
		public decimal Sesso { get; set; }

		[DataMember]
		public string Statofed { get; set; }

		[DataMember]
		public string Statofedfisc { get; set; }

		[DataMember]
		public decimal? StatofiscCg07 { get; set; }

		[DataMember]
		public decimal? StatonascitaCg07 { get; set; }

		[DataMember]
		public string Tel1num { get; set; }

		[DataMember]
		public string Tel2num { get; set; }

		/// <summary>
		/// The country of the record.
		/// </summary>
		[DataMember]
		public StatoEsteroCODTO StatoEsteroCO { get; set; }

		/// <summary>
		/// The addresses of the record.
		/// </summary>
		[DataMember]
		public IndirizzoCODTO[] Indirizzi { get; set; }
	}
}
