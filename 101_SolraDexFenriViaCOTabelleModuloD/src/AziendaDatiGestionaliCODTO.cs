/*
 * Carries the AziendaDatiGestionali settings of one company as a flat data contract. Most members
 * are byte or decimal Flg and Ind values. The rest are nullable decimal percentages, nullable
 * reference codes, a few strings and two short counters. No member sets Order, so
 * DataContractSerializer writes elements in alphabetical order after any inherited members, not in
 * declaration order. Renaming a property therefore changes its element name and may also move its
 * position.
 */
using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.FenriVia.CO_TabelleModulo.DTO
{
	/// <summary>
	/// An empty Namespace leaves the elements unqualified.
	/// </summary>
	[DataContract(Namespace = "")]
	public class AziendaDatiGestionaliCODTO : BaseDTO
	{
		/// <summary>
		/// Left empty. The serializer does not run constructors on deserialization, so defaults set
		/// here would not reach received instances.
		/// </summary>
		public AziendaDatiGestionaliCODTO()
		{
		}

		/// <summary>
		/// The four Alqcor strings are independent members, and nothing here requires them to be
		/// set together or to differ.
		/// </summary>
		[DataMember]
		public string Alqcor1Cg28 { get; set; }

		[DataMember]
		public string Alqcor2Cg28 { get; set; }

		[DataMember]
		public string Alqcor3Cg28 { get; set; }

		[DataMember]
		public string Alqcor4Cg28 { get; set; }

		[DataMember]
		public decimal? AnnodiffcambioCg19 { get; set; }

		/// <summary>
		/// Art62ggdep and Art62ggndep are short, which limits them to -32768..32767. An
		/// out-of-range number in the payload fails deserialization.
		/// </summary>
		[DataMember]
		public short Art62ggdep { get; set; }

		[DataMember]
		public short Art62ggndep { get; set; }

		[DataMember]
		public decimal? CodiceCg21 { get; set; }

		[DataMember]
		public string CodiceCg28 { get; set; }

		[DataMember]
		public decimal? CodiceCg77 { get; set; }

		[DataMember]
		public decimal? CodicePc01 { get; set; }

		[DataMember]
		public System.DateTime? Datainisez { get; set; }

		[DataMember]
		public System.DateTime? Datainplafond { get; set; }

		/// <summary>
		/// Byte flags accept any value from 0 to 255, not only 0 and 1, and an unset flag
		/// serializes as 0.
		/// </summary>
		[DataMember]
		public byte FlgAcqintra { get; set; }

		[DataMember]
		public byte FlgAdegcamb { get; set; }

		[DataMember]
		public byte FlgAgviag { get; set; }

		[DataMember]
		public byte FlgAmmciv { get; set; }

		[DataMember]
		public byte FlgArt62 { get; set; }

		[DataMember]
		public byte FlgArtig { get; set; }

		[DataMember]
		public byte FlgAsscesp { get; set; }

		[DataMember]
		public byte FlgAsscorr { get; set; }

		[DataMember]
		public byte FlgAsscron { get; set; }

		[DataMember]
		public byte FlgAssgior { get; set; }

		[DataMember]
		public byte FlgAssincassi { get; set; }

		[DataMember]
		public byte FlgAssinv { get; set; }

		[DataMember]
		public byte FlgAssivariep { get; set; }

		[DataMember]
		public byte FlgAssregiva { get; set; }

		[DataMember]
		public byte FlgAssregivabu { get; set; }

		[DataMember]
		public byte FlgCespiti { get; set; }

		[DataMember]
		public byte FlgChiuefor { get; set; }

		[DataMember]
		public byte FlgConind { get; set; }

		[DataMember]
		public byte FlgContabcassa { get; set; }

		[DataMember]
		public byte FlgCredivaaccf24 { get; set; }

		/// <summary>
		/// FlgDescrmovpers and FlgDivisioni are decimal while most neighbouring flags are byte, so
		/// they can hold fractional or large numbers that byte flags cannot.
		/// </summary>
		[DataMember]
		public decimal FlgDescrmovpers { get; set; }

		[DataMember]
		public decimal FlgDivisioni { get; set; }

		[DataMember]
		public byte FlgEccli { get; set; }

		[DataMember]
		public byte FlgEcfor { get; set; }

		[DataMember]
		public byte FlgEcinval { get; set; }

		[DataMember]
		public byte FlgGesbenz { get; set; }

		[DataMember]
		public decimal FlgGrandedistrib { get; set; }

		[DataMember]
		public byte FlgIntboll { get; set; }

		[DataMember]
		public byte FlgIntercompany { get; set; }

		[DataMember]
		public byte FlgInval { get; set; }

		[DataMember]
		public byte FlgIvaedit { get; set; }

		[DataMember]
		public byte FlgIvaper { get; set; }

		/// <summary>
		/// FlgIvaquater and FlgMonofasersm are also decimal, like FlgGrandedistrib above and
		/// FlgRiepivasep below.
		/// </summary>
		[DataMember]
		public decimal FlgIvaquater { get; set; }

		[DataMember]
		public decimal FlgMonofasersm { get; set; }

		[DataMember]
		public byte FlgOperaz3000 { get; set; }

		[DataMember]
		public byte FlgPfcli { get; set; }

		[DataMember]
		public byte FlgPffor { get; set; }

		[DataMember]
		public byte FlgPosticip { get; set; }

		[DataMember]
		public byte FlgProduzione { get; set; }

		[DataMember]
		public byte FlgR38bis { get; set; }

		[DataMember]
		public decimal FlgRiepivasep { get; set; }

		[DataMember]
		public byte FlgSedi { get; set; }

		[DataMember]
		public byte FlgSez { get; set; }

		[DataMember]
		public byte FlgValuta { get; set; }

		[DataMember]
		public byte FlgVend { get; set; }

		[DataMember]
		public byte FlgVenintra { get; set; }

		/// <summary>
		/// GruppoCg14 and SottospecCg14 are nullable decimals and SpecieCg14 is a string. None of
		/// the three requires the others to be set.
		/// </summary>
		[DataMember]
		public decimal? GruppoCg14 { get; set; }

		[DataMember]
		public decimal? IdmediaCg99 { get; set; }

		/// <summary>
		/// The Ind members follow the same split: most are byte, while IndBlacklist,
		/// IndContodiffcambio, IndEcbanpn, IndGestsedi, IndIvaacqagric and IndSezmovcont are
		/// decimal.
		/// </summary>
		[DataMember]
		public byte IndAgric { get; set; }

		[DataMember]
		public byte IndArt39 { get; set; }

		[DataMember]
		public byte IndBenius { get; set; }

		[DataMember]
		public decimal IndBlacklist { get; set; }

		[DataMember]
		public byte IndCalciva { get; set; }

		[DataMember]
		public byte IndCatpart { get; set; }

		[DataMember]
		public decimal IndContodiffcambio { get; set; }

		[DataMember]
		public byte IndCredivaf24 { get; set; }

		[DataMember]
		public byte IndEcban { get; set; }

		[DataMember]
		public decimal IndEcbanpn { get; set; }

		[DataMember]
		public decimal IndGestsedi { get; set; }

		[DataMember]
		public byte IndIntraacq { get; set; }

		[DataMember]
		public byte IndIntraven { get; set; }

		[DataMember]
		public decimal IndIvaacqagric { get; set; }

		[DataMember]
		public byte IndPlafond { get; set; }

		[DataMember]
		public byte IndProf { get; set; }

		[DataMember]
		public byte IndProrata { get; set; }

		[DataMember]
		public byte IndRegaut { get; set; }

		[DataMember]
		public byte IndRegden { get; set; }

		[DataMember]
		public byte IndSaldc { get; set; }

		[DataMember]
		public decimal IndSezmovcont { get; set; }

		[DataMember]
		public byte IndTipoden { get; set; }

		[DataMember]
		public byte IndVent { get; set; }

		/// <summary>
		/// The Perc members are nullable decimals with no range check. Null means not set, and
		/// values outside 0..100, including negatives, pass through unchanged.
		/// </summary>
		[DataMember]
		public decimal? Percdetriva { get; set; }

		[DataMember]
		public decimal? Percdetrred { get; set; }

		[DataMember]
		public decimal? Percfineanno { get; set; }

		[DataMember]
		public decimal? Percforiva { get; set; }

		[DataMember]
		public decimal? Percmanrip { get; set; }

		[DataMember]
		public decimal? Percontint { get; set; }

		[DataMember]
		public decimal? Percprorata { get; set; }

		[DataMember]
		public decimal? Percredd { get; set; }

		[DataMember]
		public decimal? Percric { get; set; }

		[DataMember]
		public decimal? ProgEserdiffcambioCg19 { get; set; }

		/// <summary>
		/// Sezdefault may be null or empty, and no format is enforced.
		/// </summary>
		[DataMember]
		public string Sezdefault { get; set; }

		[DataMember]
		public decimal? SottospecCg14 { get; set; }

		[DataMember]
		public string SpecieCg14 { get; set; }

		/// <summary>
		/// Tipocont is non-nullable, so an unset value goes out as 0.
		/// </summary>
		[DataMember]
		public decimal Tipocont { get; set; }
	}
}
