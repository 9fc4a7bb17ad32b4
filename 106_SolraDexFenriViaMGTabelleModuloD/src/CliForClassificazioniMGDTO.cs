/*
 * Holds one record's settings as a serializable data contract with no behavior of its own: nothing
 * is validated or computed. Scalar properties come first, then references to other DTOs, each
 * written as a nested object that may be null. Every property carries DataMember, so a
 * DataContractSerializer writes all of them next to what BaseDTO contributes, ordering members by
 * name rather than by their place here. Nullable value types can report a missing value;
 * non-nullable ones always carry one.
 */
using System;
using SolraDex.FenriVia.Common.Extensions;
using SolraDex.FenriVia.MG_TabelleModulo.DTO;
using SolraDex.FenriVia.CO_TabelleModulo.DTO;
using SolraDex.FenriVia.CG_TabelleModulo.DTO;
using SolraDex.FenriVia.CO_Extendibility.DTO;
using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.FenriVia.MG_TabelleModulo.DTO
{
	///<summary>
	/// CliForClassificazioniMGDTO
	///<summary>
	[DataContract(Namespace = "")]
	public class CliForClassificazioniMGDTO : BaseDTO
	{
		//// scalari //////////////////////////////////////////////
		[DataMember]
		public string AreaMGnielsenMg0e { get; set; }
		/// <summary>
		/// No DataMember sets a Name, so each element is named after its property; renaming a
		/// property here changes the contract and breaks data written or expected under the old
		/// name.
		/// </summary>
		[DataMember]
		public string Art62txt { get; set; }
		/// <summary>
		/// Non-nullable decimal: when incoming data omits this member it keeps the default 0, so a
		/// missing value and a real 0 look the same to callers.
		/// </summary>
		[DataMember]
		public decimal CliforCg44 { get; set; }
		[DataMember]
		public string Coddestprev { get; set; }
		[DataMember]
		public string CoddocumMg3g { get; set; }
		/// <summary>
		/// Nullable, unlike the non-nullable decimals around it, so null stays distinct from 0
		/// after a round trip.
		/// </summary>
		[DataMember]
		public decimal? Codiclfatt { get; set; }
		[DataMember]
		public string Codprevragb { get; set; }
		[DataMember]
		public string Codrifalf { get; set; }
		[DataMember]
		public decimal? Codrifnum { get; set; }
		[DataMember]
		public DateTime? Datablocco { get; set; }
		/// <summary>
		/// Non-nullable DateTime, so a record without this member deserializes as DateTime.MinValue
		/// instead of null; check for that before treating it as a real date.
		/// </summary>
		[DataMember]
		public DateTime Datacreaz { get; set; }
		[DataMember]
		public DateTime? Datadismis { get; set; }
		[DataMember]
		public DateTime? Datarischio { get; set; }
		[DataMember]
		public DateTime? Dataultcalsp { get; set; }
		[DataMember]
		public DateTime? Dataultdoc { get; set; }
		[DataMember]
		public DateTime? Dataultfat { get; set; }
		[DataMember]
		public DateTime? Dataultord { get; set; }
		[DataMember]
		public DateTime Dataultvar { get; set; }
		[DataMember]
		public decimal DittaCg18 { get; set; }
		[DataMember]
		public decimal? Fidoaziendale { get; set; }
		[DataMember]
		public decimal? Fidofactoring { get; set; }
		[DataMember]
		public decimal? Fidolivello1 { get; set; }
		[DataMember]
		public decimal? Fidolivello2 { get; set; }
		[DataMember]
		public int? Flgart62ctr { get; set; }
		[DataMember]
		public decimal Flgdaticlfat { get; set; }
		[DataMember]
		public decimal Flgesclspepor { get; set; }
		[DataMember]
		public decimal FlgEstrpayline { get; set; }
		[DataMember]
		public decimal Flgprzcamp { get; set; }
		[DataMember]
		public decimal Flgqualita { get; set; }
		[DataMember]
		public decimal Flgrottcig { get; set; }
		[DataMember]
		public decimal? Flgrottsingdoc { get; set; }
		[DataMember]
		public decimal Flgspbol { get; set; }
		[DataMember]
		public decimal Flgspeinc { get; set; }
		/// <summary>
		/// A byte limits this flag to 0 through 255, narrower than the decimal flags beside it, and
		/// Flgart62ctr above is int? instead, so clients must map these flags to different types.
		/// </summary>
		[DataMember]
		public byte FlgTaxliable { get; set; }
		[DataMember]
		public decimal Ggcons { get; set; }
		[DataMember]
		public decimal? IdmediaCg99 { get; set; }
		[DataMember]
		public decimal? Imparrotprec { get; set; }
		[DataMember]
		public decimal? Impdaarrot { get; set; }
		[DataMember]
		public decimal? Indarrinfat { get; set; }
		[DataMember]
		public decimal Indarrl96 { get; set; }
		[DataMember]
		public decimal Indclibloc { get; set; }
		[DataMember]
		public decimal Indclifat { get; set; }
		[DataMember]
		public decimal Inddesdocest { get; set; }
		[DataMember]
		public decimal IndFattper { get; set; }
		[DataMember]
		public decimal? Indgesfido { get; set; }
		[DataMember]
		public decimal? Indgiorni { get; set; }
		[DataMember]
		public decimal Indprefstdoc { get; set; }
		[DataMember]
		public decimal Indrottcig { get; set; }
		[DataMember]
		public decimal Indspesecum { get; set; }
		[DataMember]
		public decimal? Indstscadest { get; set; }
		[DataMember]
		public decimal? Indtestof1 { get; set; }
		[DataMember]
		public string Indtestof2 { get; set; }
		[DataMember]
		public string Irs1099 { get; set; }
		[DataMember]
		public DateTime? Lastchange { get; set; }
		[DataMember]
		public decimal Magimpcor { get; set; }
		[DataMember]
		public decimal Magpercor { get; set; }
		[DataMember]
		public string Notebloc { get; set; }
		[DataMember]
		public decimal Sc1percor { get; set; }
		[DataMember]
		public decimal Sc2percor { get; set; }
		[DataMember]
		public decimal Sc3percor { get; set; }
		[DataMember]
		public decimal? Scaglspbanc { get; set; }
		[DataMember]
		public decimal Scimpcor { get; set; }
		[DataMember]
		public decimal Scperpiede { get; set; }
		[DataMember]
		public string Taxexemptionno { get; set; }
		[DataMember]
		public decimal TipocfCg44 { get; set; }
		[DataMember]
		public decimal Tipoclxdoc { get; set; }

		//// classi //////////////////////////////////////////////
		[DataMember]
		public AreaMGDTO AreaMG { get; set; }
		/// <summary>
		/// Nested DTO references stay null when absent and are serialized as child objects, so
		/// reading code must null-check them before touching their members.
		/// </summary>
		[DataMember]
		public CategoriaMGDTO CategoriaMG { get; set; }
		[DataMember]
		public CodiceListinoPiuArticoliMGDTO CodiceListinoPiuArticoli { get; set; }
		[DataMember]
		public CodiceListinoVenditaAcquistoMGDTO CodiceListinoVenditaAcquisto { get; set; }
		/// <summary>
		/// The property name MacAreaMG, not the type name, sets the element name, so the two differ
		/// on the wire.
		/// </summary>
		[DataMember]
		public MacroAreaMGDTO MacAreaMG { get; set; }
		[DataMember]
		public MacroCategoriaMGDTO MacroCategoriaMG { get; set; }
		[DataMember]
		public Raggruppamento1MGDTO Raggruppamento1MG { get; set; }
		[DataMember]
		public Raggruppamento2MGDTO Raggruppamento2MG { get; set; }
		[DataMember]
		public Raggruppamento3MGDTO Raggruppamento3MG { get; set; }
		[DataMember]
		public SottoCategoriaMGDTO SottoCategoriaMG { get; set; }
		/// <summary>
		/// SpesaFissa1 and SpesaFissa2 share one type, as do TestoFisso1 and TestoFisso2; only the
		/// property name tells the two slots apart in serialized data.
		/// </summary>
		[DataMember]
		public SpesaVariaMGDTO SpesaFissa1 { get; set; }
		[DataMember]
		public SpesaVariaMGDTO SpesaFissa2 { get; set; }
		[DataMember]
		public TestoFissoMGDTO TestoFisso1 { get; set; }
		[DataMember]
		public TestoFissoMGDTO TestoFisso2 { get; set; }
		[DataMember]
		public ZonaMGDTO ZonaMG { get; set; }
	}
}
