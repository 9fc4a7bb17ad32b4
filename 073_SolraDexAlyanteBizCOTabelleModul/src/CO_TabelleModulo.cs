/*
 * Each table or view of the module is exposed through a thin generic wrapper: a Biz class built on
 * BaseBiz (or BaseReadOnlyBiz for AziendaBancaCO) and a DAL class built on BaseDal, each closed
 * over the entity type, its nested key type and its Set collection type. None of these classes
 * adds logic of its own; the only member each one overrides is MetaDataBizName, which hands its
 * base class a fixed string. Every Biz also publishes that same string as the constant
 * Informations.BizName, and a Biz and its DAL for one entity return the identical text, so a pair
 * is linked only by that repeated literal. Biz instances are not meant to come from their public
 * constructor, which is marked as an obsolete error pointing to BizFactory.
 */
namespace SolraDex.Alyante.Biz.CO_TabelleModulo {
	using System;
	using System.Data.SqlClient;
	using SolraDex.AlyCE.Biz;
	using SolraDex.AlyCE.Dal;
	using SolraDex.AlyCE.Shared;
	using SolraDex.Alyante.CO_TabelleModulo;

	#region Anagrafica Intermedio
	/// <summary>Provides access to the 'AnagraficaIntermedioCO' table.</summary>
	public class AnagraficaIntermedioCOBizDal : BaseDal<AnagraficaIntermedioCO, AnagraficaIntermedioCO.AnagraficaIntermedioCOKey, AnagraficaIntermedioCOSet> {
		/// <summary>
		/// AnagraficaIntermedioCO has only this DAL type here, yet its metadata name still uses the
		/// '&lt;Entity&gt;Biz' spelling of the Biz/DAL pairs further down.
		/// </summary>
		protected override string MetaDataBizName {
			get { return "AnagraficaIntermedioCOBiz"; }
		}

	}
	#endregion

	#region Anagrafica Sezionale
	/// <summary>Provides access to the 'AnagraficaSezionaleCO' table.</summary>
	public class AnagraficaSezionaleCOBizDal : BaseDal<AnagraficaSezionaleCO, AnagraficaSezionaleCO.AnagraficaSezionaleCOKey, AnagraficaSezionaleCOSet> {
		/// <summary>
		/// Same DAL-only arrangement as the intermediate registry above; the string must keep the
		/// exact casing and suffix, since it is a plain literal the compiler cannot check.
		/// </summary>
		protected override string MetaDataBizName {
			get { return "AnagraficaSezionaleCOBiz"; }
		}
	}

	#endregion
	
	#region Attività ISTAT
	/// <summary>Provides access to the 'AttivitaISTATCO' table.</summary>
	public class AttivitaISTATCOBiz : BaseBiz<AttivitaISTATCO, AttivitaISTATCO.AttivitaISTATCOKey, AttivitaISTATCOSet>,	IAttivitaISTATCOBiz {
		/// <summary>
		/// Informations.BizName lets callers name this Biz as a compile-time constant without
		/// creating an instance. It is a separate literal from MetaDataBizName below and from the
		/// DAL's copy, so nothing keeps the three in step: a rename must change all of them.
		/// </summary>
		public static class Informations {
			public const string BizName = "AttivitaISTATCOBiz";
		}

		/// <summary>Initializes a new instance of the <see cref="SolraDex.Alyante.Biz.CO_TabelleModulo.AttivitaISTATCOBiz"/> class.</summary>
		[Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
		public AttivitaISTATCOBiz() {
		}

		/// <summary>
		/// Returns the same text as Informations.BizName; being a constant, it is identical for
		/// every instance and does not depend on any state.
		/// </summary>
		protected override string MetaDataBizName {
			get { return "AttivitaISTATCOBiz"; }
		}

	}
	/// <summary>
	/// Companion DAL for AttivitaISTATCO, closed over the same entity, key and Set types as the Biz
	/// above; if the generic arguments of one side change, the other must follow or the two would
	/// handle different record types under one name.
	/// </summary>
	public class AttivitaISTATCOBizDal : BaseDal<AttivitaISTATCO, AttivitaISTATCO.AttivitaISTATCOKey, AttivitaISTATCOSet> {
		protected override string MetaDataBizName {
			get { return "AttivitaISTATCOBiz"; }
		}

	}
	#endregion

	#region Azienda
	/// <summary>Provides access to the 'AziendaCO' table.</summary>
	public class AziendaCOBiz : BaseBiz<AziendaCO, AziendaCO.AziendaCOKey, AziendaCOSet>, IAziendaCOBiz {
		/// <summary>
		/// Because the parameterless constructor below carries Obsolete with error set to true, any
		/// `new AziendaCOBiz()` written in source fails to compile; this constant is how other code
		/// refers to the Biz without constructing it.
		/// </summary>
		public static class Informations {
			public const string BizName = "AziendaCOBiz";
		}

		/// <summary>Initializes a new instance of the <see cref="SolraDex.Alyante.Biz.CO_TabelleModulo.AziendaCOBiz"/> class.</summary>
		[Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
		public AziendaCOBiz() {
		}

		/// <summary>
		/// Overrides the base Biz's name hook; the value matches both Informations.BizName and
		/// AziendaCOBizDal's override below.
		/// </summary>
		protected override string MetaDataBizName {
			get { return "AziendaCOBiz"; }
		}

	}

	/// <summary>
	/// DAL half of the Azienda pair; it returns the Biz's name, not a separate DAL name, so both
	/// classes report "AziendaCOBiz".
	/// </summary>
	public class AziendaCOBizDal : BaseDal<AziendaCO, AziendaCO.AziendaCOKey, AziendaCOSet> {
		protected override string MetaDataBizName {
			get { return "AziendaCOBiz"; }
		}

	}
	#endregion

	#region Azienda Banca
	/// <summary>Provides access to the 'AziendaBancaCO' table.</summary>
	public class AziendaBancaCOBiz : BaseReadOnlyBiz<AziendaBancaCO, AziendaBancaCO.AziendaBancaCOKey, AziendaBancaCOSet>, IAziendaBancaCOBiz {
		/// <summary>
		/// Unlike the other Biz classes in this namespace, this one derives from BaseReadOnlyBiz
		/// rather than BaseBiz, while the name constant follows the same pattern as the rest.
		/// </summary>
		public static class Informations {
			public const string BizName = "AziendaBancaCOBiz";
		}

		/// <summary>Initializes a new instance of the <see cref="SolraDex.Alyante.Biz.CO_TabelleModulo.AziendaBancaCOBiz"/> class.</summary>
		[Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
		public AziendaBancaCOBiz() {
		}

		protected override string MetaDataBizName {
			get { return "AziendaBancaCOBiz"; }
		}
	}

	/// <summary>
	/// The DAL for AziendaBancaCO is an ordinary BaseDal like every other DAL here, so the
	/// read-only choice is made only on the Biz side of this pair.
	/// </summary>
	public class AziendaBancaCOBizDal : BaseDal<AziendaBancaCO, AziendaBancaCO.AziendaBancaCOKey, AziendaBancaCOSet> {
		protected override string MetaDataBizName {
			get { return "AziendaBancaCOBiz"; }
		}

	}
	#endregion

	#region Banca
	/// <summary>Provides access to the 'BancaCO' table.</summary>
	public class BancaCOBiz : BaseBiz<BancaCO, BancaCO.BancaCOKey, BancaCOSet>, IBancaCOBiz {
		public static class Informations {
			public const string BizName = "BancaCOBiz";
		}

		/// <summary>Initializes a new instance of the <see cref="SolraDex.Alyante.Biz.CO_TabelleModulo.BancaCOBiz"/> class.</summary>
		[Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
		public BancaCOBiz() {
		}

		/// <summary>
		/// Kept equal to Informations.BizName above; a mismatch would go unnoticed at build time
		/// because both are independent string literals.
		/// </summary>
		protected override string MetaDataBizName {
			get { return "BancaCOBiz"; }
		}
	}

	/// <summary>
	/// Shares the entity, key and Set type arguments with BancaCOBiz and reports the same metadata
	/// name.
	/// </summary>
	public class BancaCOBizDal : BaseDal<BancaCO, BancaCO.BancaCOKey, BancaCOSet> {
		protected override string MetaDataBizName {
			get { return "BancaCOBiz"; }
		}
	}
	#endregion

	#region Codici Atecco
	/// <summary>Provides access to the 'CodiceAtecoCO' table.</summary>
	public class CodiceAtecoCOBiz : BaseBiz<CodiceAtecoCO, CodiceAtecoCO.CodiceAtecoCOKey, CodiceAtecoCOSet>, ICodiceAtecoCOBiz {
		public static class Informations {
			public const string BizName = "CodiceAtecoCOBiz";
		}

		/// <summary>Initializes a new instance of the <see cref="SolraDex.Alyante.Biz.CO_TabelleModulo.CodiceAtecoCOBiz"/> class.</summary>
		[Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
		public CodiceAtecoCOBiz() {
		}

		/// <summary>
		/// The name uses the entity spelling 'CodiceAteco', as in the type names, not the spelling
		/// of the region label above.
		/// </summary>
		protected override string MetaDataBizName {
			get { return "CodiceAtecoCOBiz"; }
		}

	}

	/// <summary>
	/// DAL counterpart of CodiceAtecoCOBiz; same type arguments, same name string.
	/// </summary>
	public class CodiceAtecoCOBizDal : BaseDal<CodiceAtecoCO, CodiceAtecoCO.CodiceAtecoCOKey, CodiceAtecoCOSet> {
		protected override string MetaDataBizName {
			get { return "CodiceAtecoCOBiz"; }
		}

	}
	#endregion

	#region Comune
	/// <summary>Provides access to the 'ComuneCO' table.</summary>
	public class ComuneCOBiz : BaseBiz<ComuneCO, ComuneCO.ComuneCOKey, ComuneCOSet>, IComuneCOBiz {

		public static class Informations {
			public const string BizName = "ComuneCOBiz";
		}

		/// <summary>Initializes a new instance of the <see cref="SolraDex.Alyante.Biz.CO_TabelleModulo.ComuneCOBiz"/> class.</summary>
		[Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
		public ComuneCOBiz() {
		}

		/// <summary>
		/// Written on one line but behaves exactly like the multi-line overrides elsewhere: a
		/// constant equal to Informations.BizName.
		/// </summary>
		protected override string MetaDataBizName { get { return "ComuneCOBiz"; } }
	}
	/// <summary>
	/// The Comune DAL repeats the Biz's name in the same one-line form.
	/// </summary>
	public class ComuneCOBizDal : BaseDal<ComuneCO, ComuneCO.ComuneCOKey, ComuneCOSet> {
		protected override string MetaDataBizName { get { return "ComuneCOBiz"; } }
	}
	#endregion
	
	#region Concessioni
	/// <summary>Provides access to the 'ConcessioneCO' table.</summary>
	public class ConcessioneCOBiz : BaseBiz<ConcessioneCO, ConcessioneCO.ConcessioneCOKey, ConcessioneCOSet>, IConcessioneCOBiz {
		public static class Informations {
			public const string BizName = "ConcessioneCOBiz";
		}

		/// <summary>Initializes a new instance of the <see cref="SolraDex.Alyante.Biz.CO_TabelleModulo.ConcessioneCOBiz"/> class.</summary>
		[Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
		public ConcessioneCOBiz() {
		}

		/// <summary>
		/// Constant metadata name for the Concessione Biz, matching its Informations.BizName and
		/// its DAL.
		/// </summary>
		protected override string MetaDataBizName {
			get { return "ConcessioneCOBiz"; }
		}

	}

	/// <summary>
	/// DAL counterpart of ConcessioneCOBiz with identical type arguments and name.
	/// </summary>
	public class ConcessioneCOBizDal : BaseDal<ConcessioneCO, ConcessioneCO.ConcessioneCOKey, ConcessioneCOSet> {
		protected override string MetaDataBizName {
			get { return "ConcessioneCOBiz"; }
		}

	}
	#endregion

	#region Condizione Pagamento
	/// <summary>Provides access to the 'CondizionePagamentoCO' table.</summary>
	public class CondizionePagamentoCOBiz : BaseBiz<CondizionePagamentoCO, CondizionePagamentoCO.CondizionePagamentoCOKey, CondizionePagamentoCOSet>, ICondizionePagamentoCOBiz {
		public static class Informations {
			public const string BizName = "CondizionePagamentoCOBiz";
		}

		/// <summary>Initializes a new instance of the <see cref="SolraDex.Alyante.Biz.CO_TabelleModulo.CondizionePagamentoCOBiz"/> class.</summary>
		[Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
		public CondizionePagamentoCOBiz() {
		}

		/// <summary>
		/// Constant metadata name for the payment-terms Biz, matching its Informations.BizName and
		/// its DAL below.
		/// </summary>
		protected override string MetaDataBizName {
			get { return "CondizionePagamentoCOBiz"; }
		}

	}

	/// <summary>
	/// DAL for CondizionePagamentoCO; it reports the Biz's name, not a DAL-specific one.
	/// </summary>
	public class CondizionePagamentoCOBizDal : BaseDal<CondizionePagamentoCO, CondizionePagamentoCO.CondizionePagamentoCOKey, CondizionePagamentoCOSet> {
		protected override string MetaDataBizName {
			get { return "CondizionePagamentoCOBiz"; }
		}
	}
	#endregion

	#region Configurazioni Storico
	/// <summary>
	/// Only a DAL is declared here for ConfigStoricoCO; its name still takes the
	/// '&lt;Entity&gt;Biz' form.
	/// </summary>
	public class ConfigStoricoCOBizDal : BaseDal<ConfigStoricoCO, ConfigStoricoCO.ConfigStoricoCOKey, ConfigStoricoCOSet> {
		protected override string MetaDataBizName {
			get { return "ConfigStoricoCOBiz"; }
		}
	}
	#endregion

	#region DescrizioneLinguaCO

	/// <summary>Provides access to the 'DescrizioneLinguaCO' view.</summary>
	public class DescrizioneLinguaCOBiz : BaseBiz<DescrizioneLinguaCO, DescrizioneLinguaCO.DescrizioneLinguaCOKey, DescrizioneLinguaCOSet>, IDescrizioneLinguaCOBiz {
		/// <summary>
		/// The summary above calls DescrizioneLinguaCO a view while most others are tables, but the
		/// code treats both alike: the same base classes and the same name override, with nothing
		/// here marking a view as different.
		/// </summary>
		public static class Informations { 
			public const string BizName = "DescrizioneLinguaCOBiz";
		}

		/// <summary>Initializes a new instance of the <see cref="SolraDex.Alyante.Biz.CO_TabelleModulo.DescrizioneLinguaCOBiz"/> class.</summary>
		[Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
		public DescrizioneLinguaCOBiz() {
		}

		protected override string MetaDataBizName {
			get { return "DescrizioneLinguaCOBiz"; }
		}
	}

	/// <summary>
	/// DAL counterpart over the view-backed entity, with the same type arguments and name string as
	/// the Biz.
	/// </summary>
	public class DescrizioneLinguaCOBizDal : BaseDal<DescrizioneLinguaCO, DescrizioneLinguaCO.DescrizioneLinguaCOKey, DescrizioneLinguaCOSet> {
		protected override string MetaDataBizName {
			get { return "DescrizioneLinguaCOBiz"; }
		}

	}
	#endregion

	#region Lingua
	/// <summary>
	/// LinguaCO, like ConfigStoricoCO, has only a DAL here, keyed by a Biz-style name.
	/// </summary>
	public class LinguaCOBizDal : BaseDal<LinguaCO, LinguaCO.LinguaCOKey, LinguaCOSet> {
		protected override string MetaDataBizName {
			get { return "LinguaCOBiz"; }
		}
	}
	#endregion
	
	#region Natura Giuridica
	/// <summary>Provides access to the 'NaturaGiuridicaCO' table.</summary>
	public class NaturaGiuridicaCOBiz : BaseBiz<NaturaGiuridicaCO, NaturaGiuridicaCO.NaturaGiuridicaCOKey, NaturaGiuridicaCOSet>, INaturaGiuridicaCOBiz {
		public static class Informations {
			public const string BizName = "NaturaGiuridicaCOBiz";
		}

		/// <summary>Initializes a new instance of the <see cref="SolraDex.Alyante.Biz.CO_TabelleModulo.NaturaGiuridicaCOBiz"/> class.</summary>
		[Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
		public NaturaGiuridicaCOBiz() {
		}

		/// <summary>
		/// Constant metadata name for the legal-form Biz, equal to Informations.BizName and to its
		/// DAL's override.
		/// </summary>
		protected override string MetaDataBizName {
			get { return "NaturaGiuridicaCOBiz"; }
		}

	}
	/// <summary>
	/// DAL counterpart of NaturaGiuridicaCOBiz sharing its entity, key and Set types.
	/// </summary>
	public class NaturaGiuridicaCOBizDal : BaseDal<NaturaGiuridicaCO, NaturaGiuridicaCO.NaturaGiuridicaCOKey, NaturaGiuridicaCOSet> {
		protected override string MetaDataBizName {
			get { return "NaturaGiuridicaCOBiz"; }
		}

	}
	#endregion
	
	#region Punto Vendita
	/// <summary>Provides access to the 'PuntoVenditaCO' table.</summary>
	public class PuntoVenditaCOBiz : BaseBiz<PuntoVenditaCO, PuntoVenditaCO.PuntoVenditaCOKey, PuntoVenditaCOSet>, IPuntoVenditaCOBiz {
		public static class Informations {
			public const string BizName = "PuntoVenditaCOBiz";
		}

		/// <summary>Initializes a new instance of the <see cref="SolraDex.Alyante.Biz.CO_TabelleModulo.PuntoVenditaCOBiz"/> class.</summary>
		[Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
		public PuntoVenditaCOBiz() {
		}

		/// <summary>
		/// Constant metadata name for the point-of-sale Biz, matching its Informations constant and
		/// its DAL.
		/// </summary>
		protected override string MetaDataBizName {
			get { return "PuntoVenditaCOBiz"; }
		}

	}
	/// <summary>
	/// DAL for PuntoVenditaCO reporting the Biz's name.
	/// </summary>
	public class PuntoVenditaCOBizDal : BaseDal<PuntoVenditaCO, PuntoVenditaCO.PuntoVenditaCOKey, PuntoVenditaCOSet> {
		protected override string MetaDataBizName {
			get { return "PuntoVenditaCOBiz"; }
		}

	}
	#endregion	
	
	#region Values

	/// <summary>Provides access to the 'ValutaCO' table.</summary>
	public class ValutaCOBiz : BaseBiz<ValutaCO, ValutaCO.ValutaCOKey, ValutaCOSet>, IValutaCOBiz {
		/// <summary>
		/// Unlike the other Biz classes here, ValutaCOBiz has no DAL class declared beside it; only
		/// the Biz and its name constant exist for ValutaCO.
		/// </summary>
		public static class Informations {
			public const string BizName = "ValutaCOBiz";
		}

		/// <summary>Initializes a new instance of the <see cref="SolraDex.Alyante.Biz.CO_TabelleModulo.ValutaCOBiz"/> class.</summary>
		[Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
		public ValutaCOBiz() {
		}

		/// <summary>
		/// Constant metadata name for ValutaCOBiz, equal to Informations.BizName.
		/// </summary>
		protected override string MetaDataBizName {
			get { return "ValutaCOBiz"; }
		}

	}
	#endregion
	
	#region Sedi
	/// <summary>Provides access to the 'SedeCO' table.</summary>
	public class SedeCOBiz : BaseBiz<SedeCO, SedeCO.SedeCOKey, SedeCOSet>, ISedeCOBiz {
		
		public static class Informations {
			public const string BizName = "SedeCOBiz";
		}

		/// <summary>Initializes a new instance of the <see cref="SolraDex.Alyante.Biz.CO_TabelleModulo.SedeCOBiz"/> class.</summary>
		[Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
		public SedeCOBiz() {
		}

		/// <summary>
		/// One-line override returning the same text as Informations.BizName and as SedeCOBizDal's
		/// override.
		/// </summary>
		protected override string MetaDataBizName { get { return "SedeCOBiz"; } }
	}
	/// <summary>
	/// DAL half of the Sede pair, with matching type arguments.
	/// </summary>
	public class SedeCOBizDal : BaseDal<SedeCO, SedeCO.SedeCOKey, SedeCOSet> {
		protected override string MetaDataBizName { get { return "SedeCOBiz"; } }
	}
	#endregion
	
	#region Sigla Unita' Misura
	/// <summary>Provides access to the 'SiglaUnitaMisuraCO' table.</summary>
	public class SiglaUnitaMisuraCOBiz : BaseBiz<SiglaUnitaMisuraCO, SiglaUnitaMisuraCO.SiglaUnitaMisuraCOKey, SiglaUnitaMisuraCOSet>, ISiglaUnitaMisuraCOBiz {
		public static class Informations {
			public const string BizName = "SiglaUnitaMisuraCOBiz";
		}

		/// <summary>Initializes a new instance of the <see cref="SolraDex.Alyante.Biz.CO_TabelleModulo.SiglaUnitaMisuraCOBiz"/> class.</summary>
		[Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
		public SiglaUnitaMisuraCOBiz() {
		}

		/// <summary>
		/// Constant metadata name for the unit-symbol Biz, kept equal to its Informations constant
		/// and its DAL.
		/// </summary>
		protected override string MetaDataBizName {
			get { return "SiglaUnitaMisuraCOBiz"; }
		}
	}
	/// <summary>
	/// DAL for SiglaUnitaMisuraCO, which is a separate entity from UnitaMisuraCO further down, each
	/// with its own key and Set types.
	/// </summary>
	public class SiglaUnitaMisuraCOBizDal : BaseDal<SiglaUnitaMisuraCO, SiglaUnitaMisuraCO.SiglaUnitaMisuraCOKey, SiglaUnitaMisuraCOSet> {
		protected override string MetaDataBizName {
			get { return "SiglaUnitaMisuraCOBiz"; }
		}
	}
	#endregion
	
	#region Stato Estero
	/// <summary>Provides access to the 'StatoEsteroCO' view.</summary>
	public class StatoEsteroCOBiz : BaseBiz<StatoEsteroCO, StatoEsteroCO.StatoEsteroCOKey, StatoEsteroCOSet>, IStatoEsteroCOBiz {
		public static class Informations {
			public const string BizName = "StatoEsteroCOBiz";
		}

		/// <summary>Initializes a new instance of the <see cref="SolraDex.Alyante.Biz.CO_TabelleModulo.StatoEsteroCOBiz"/> class.</summary>
		[Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
		public StatoEsteroCOBiz() {
		}

		/// <summary>
		/// Constant metadata name for StatoEsteroCOBiz; it is backed by a view according to the
		/// summary, yet is handled like the table-backed entities.
		/// </summary>
		protected override string MetaDataBizName {
			get { return "StatoEsteroCOBiz"; }
		}
	}
	/// <summary>
	/// DAL counterpart of StatoEsteroCOBiz with the same name string.
	/// </summary>
	public class StatoEsteroCOBizDal : BaseDal<StatoEsteroCO, StatoEsteroCO.StatoEsteroCOKey, StatoEsteroCOSet> {
		protected override string MetaDataBizName {
			get { return "StatoEsteroCOBiz"; }
		}
	}
	#endregion
	
	#region Unita Misura
	/// <summary>Provides access to the 'UnitaMisuraCO' table.</summary>
	public class UnitaMisuraCOBiz : BaseBiz<UnitaMisuraCO, UnitaMisuraCO.UnitaMisuraCOKey, UnitaMisuraCOSet>, IUnitaMisuraCOBiz {
		public static class Informations {
			public const string BizName = "UnitaMisuraCOBiz";
		}

		/// <summary>Initializes a new instance of the <see cref="SolraDex.Alyante.Biz.CO_TabelleModulo.UnitaMisuraCOBiz"/> class.</summary>
		[Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
		public UnitaMisuraCOBiz() {
		}

		/// <summary>
		/// Constant metadata name for UnitaMisuraCOBiz, matching Informations.BizName.
		/// </summary>
		protected override string MetaDataBizName {
			get { return "UnitaMisuraCOBiz"; }
		}

	}

	/// <summary>
	/// DAL half of the last pair; like every DAL in this namespace it overrides only
	/// MetaDataBizName and inherits all other behaviour from BaseDal.
	/// </summary>
	public class UnitaMisuraCOBizDal : BaseDal<UnitaMisuraCO, UnitaMisuraCO.UnitaMisuraCOKey, UnitaMisuraCOSet> {
		protected override string MetaDataBizName {
			get { return "UnitaMisuraCOBiz"; }
		}

	}
	#endregion
}
