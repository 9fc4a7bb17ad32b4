/*
 * Defines a serializable entity for one variant configuration row. It is identified by the pair
 * Codicevar and DittaCg18, has one change-notifying property per table column and two owned child
 * sets, and adds read-only views that adapt those columns to IConfigVarianteContract. Each mapped
 * setter compares the incoming value with its backing field and, only when they differ, raises the
 * base class's changing and changed notifications around the assignment. The nested key either
 * keeps its own copies of the two identifying values or, once it has an owning entity, reads and
 * writes straight through that entity. Equals, GetHashCode and the equality operators compare
 * those same two values. A static constructor attaches the validation metadata type to the type
 * descriptor, and the nested constant classes list the table, column and property names as
 * strings.
 */
namespace SolraDex.Alyante.MG_TabelleModulo {
	using System;
	using System.ComponentModel;
	using System.ComponentModel.DataAnnotations;
	using System.Runtime.Serialization;
	using SolraDex.AlyCE.Shared.Contracts.DomainModel;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.Validations;

	/// <summary>
	/// IsReference makes the data contract serializer keep object identity, so one instance reached
	/// twice in a graph is written once and referenced afterwards.
	/// </summary>
	[DataContract(IsReference=true)]
	[MetadataType(typeof(ConfigVarianteMG_Validations))]
	public class ConfigVarianteMG : BaseEntity, IConfigVarianteContract
		, System.ICloneable
		, IEntityWithTypedKey<ConfigVarianteMG.ConfigVarianteMGKey>
	{

		/// <summary>
		/// Runs once, before the type is first used, so that attribute lookups through
		/// TypeDescriptor on ConfigVarianteMG also return the attributes declared on
		/// ConfigVarianteMG_Validations.
		/// </summary>
		static ConfigVarianteMG(){
			TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(ConfigVarianteMG), typeof(ConfigVarianteMG_Validations)), typeof(ConfigVarianteMG));
		}

		#region Constructors
		/// <summary>
		/// Both sets are assigned through their internal setters. Because the backing fields are
		/// still null, each assignment counts as a change: it raises the changing and changed
		/// notifications and registers the set with AddChildrenCollection during construction.
		/// </summary>
		public ConfigVarianteMG() {
			this.Opzioni = new OpzioneMGSet(this);
			this.Raggruppamenti = new RaggruppamentoVarianteMGSet(this);
		}
		#endregion

		/// <summary>
		/// Backing fields for the mapped columns. Exactly the numeric properties without
		/// MandatoryAttribute use nullable types. The mandatory numeric ones therefore start at 0
		/// on a new instance rather than being missing.
		/// </summary>
		private string _codicevar;
		private string _descrVar;
		private decimal _dittaCg18;
		private byte _flgConfermavarauto;
		private decimal _flgDefault;
		private byte _flgDescrvarauto;
		private decimal _flgIntervvar;
		private decimal _flgObblig;
		private decimal? _flgRaggr;
		private decimal _flgVarauto;
		private decimal? _idmediaCg99;
		private decimal _indDescrart;
		private byte _indErediba;
		private decimal _indGengriddoc;
		private decimal _indGriglia;
		private decimal _indMostracod;
		private decimal _indNatura;
		private byte _indPrclifor;
		private byte _indPrezzo;
		private byte _indProgconfig;
		private byte _indQta;
		private byte _indRigaordine;
		private decimal? _numdec;
		private decimal? _numint;
		private decimal? _percmagg;
		private decimal? _posfindescr;
		private decimal? _posinizdescr;
		private decimal? _prezzo;
		private decimal? _qta;
		private decimal? _seqdescr;
		private decimal? _size;
		private string _valido;
		private string _vardefault;

		#region IConfigVarianteContract Members

		/// <summary>
		/// Reads through the typed key rather than the field. Once the key is bound to this entity,
		/// its Codicevar getter returns this entity's own Codicevar, so both give the same string.
		/// </summary>
		public string CodiceVariante {
			get { return this.CurrentKey.Codicevar; }
		}

		public string Descrizione {
			get { return this.DescrVar; }
		}

		/// <summary>
		/// Configurazione richiede avviso di aggiornamento nel processo di compilazione della riga (se il processo vi è sottoposto)
		/// </summary>
		public bool RichiestaConferma {
			// Any nonzero byte counts as true; for example, 1 and 2 both give true, and only 0
			// gives false.
			get { return (this.FlgConfermavarauto > 0); }
		}

		/// <summary>
		/// Configurazione apre le opzioni di Gestione collegata nel processo di compilazione della riga (se il processo vi è sottoposto)
		/// </summary>
		public bool AperturaOpzioniGesColl {
			// Derived from FlgDescrvarauto, not from a separate column, so changing that flag
			// changes this value too.
			get { return (this.FlgDescrvarauto > 0); }
		}

		/// <summary>
		/// Configurazione che crea rigo automatico nella variante di destinazione
		/// </summary>
		public bool Automatica {
			// FlgVarauto is a decimal, so only values strictly above zero give true; 0 and any
			// negative value give false.
			get { return (this.FlgVarauto > 0); }
		}

		/// <summary>
		/// Explicit implementation, so callers holding the interface see an int while callers
		/// holding the class still see the nullable decimal. Null becomes 0. Convert.ToInt32 rounds
		/// a decimal to the nearest integer with ties to even, so 12.5 gives 12 and 13.5 gives 14.
		/// </summary>
		int IConfigVarianteContract.Size {
			get { return (this.Size.HasValue ? Convert.ToInt32(this.Size.Value) : 0); }
		}

		/// <summary>
		/// IndNatura is non-nullable, so no null case exists here; the same rounding to nearest
		/// with ties to even applies to any fractional value.
		/// </summary>
		public int TypeIndex {
			get { return Convert.ToInt32(this.IndNatura); }
		}

		/// <summary>
		/// Same conversion as Size: null gives 0, otherwise the decimal is rounded to the nearest
		/// int.
		/// </summary>
		int IConfigVarianteContract.Numdec {
			get { return (this.Numdec.HasValue ? Convert.ToInt32(this.Numdec.Value) : 0); }
		}

		int IConfigVarianteContract.Numint {
			get { return (this.Numint.HasValue ? Convert.ToInt32(this.Numint.Value) : 0); }
		}

		// Proprietà non mappate

		public string CodiceRaggruppamento { get; set; }
		/// <summary>
		/// These auto-properties raise no change notifications, carry no DataMember attribute and
		/// have no column constant. Data contract serialization therefore drops them, and they hold
		/// only what callers set, starting at null or false.
		/// </summary>
		public string DefaultValue { get; set; }
		public bool HaveDefaultValue { get; set; }
		public bool HaveRaggruppamento { get; set; }
		public bool IsMandatory { get; set; }
		public bool RiservataPerConfigurazione { get; set; }
		public bool Enabled { get; set; }

		#endregion

		#region ICloneable Members

		/// <summary>
		/// MemberwiseClone makes a shallow copy: the clone shares the very same Opzioni and
		/// Raggruppamenti set instances, which were built with the original entity. Because of the
		/// new modifier, this runs for calls through ConfigVarianteMG or ICloneable, but not for
		/// calls through a BaseEntity reference.
		/// </summary>
		public new object Clone()
		{
			return this.MemberwiseClone();
		}

		#endregion
		/// <summary>
		/// Codice della configurazione
		/// </summary>
		[DataMember]
		[SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute]
		[SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(20)]
		public string Codicevar {
			get { return this._codicevar; }
			set {
				// Object.Equals compares by value, so assigning an equal string, or 1.0m to a
				// field holding 1m, is ignored and raises no notifications. The attributes above
				// are metadata only; the setter itself stores any value it is given.
				if (!Object.Equals(value, this._codicevar)) {
					this.OnPropertyChanging("Codicevar");
					this._codicevar = value;
					this.OnPropertyChanged("Codicevar");
				}
			}
		}

		/// <summary>
		/// Descrizione della configurazione
		/// </summary>
		[DataMember]
		[SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute]
		[SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(36)]
		public string DescrVar {
			get { return this._descrVar; }
			set {
				if (!Object.Equals(value, this._descrVar)) {
					this.OnPropertyChanging("DescrVar");
					this._descrVar = value;
					this.OnPropertyChanged("DescrVar");
				}
			}
		}

		/// <summary>
		/// Identificativo della ditta
		/// </summary>
		[DataMember]
		[SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute]
		[SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(5,0)]
		public decimal DittaCg18 {
			// Second half of the identity: it is read by the key, Equals and GetHashCode, so
			// changing it on an instance changes that instance's hash code.
			get { return this._dittaCg18; }
			set {
				if (!Object.Equals(value, this._dittaCg18)) {
					this.OnPropertyChanging("DittaCg18");
					this._dittaCg18 = value;
					this.OnPropertyChanged("DittaCg18");
				}
			}
		}

		/// <summary>
		/// Flag di aggiornamento configurazione automatica
		/// </summary>
		[DataMember]
		[SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute]
		[SolraDex.AlyCE.DomainModel.Validations.Flag]
		public byte FlgConfermavarauto {
			// RichiestaConferma is computed from this flag.
			get { return this._flgConfermavarauto; }
			set {
				if (!Object.Equals(value, this._flgConfermavarauto)) {
					this.OnPropertyChanging("FlgConfermavarauto");
					this._flgConfermavarauto = value;
					this.OnPropertyChanged("FlgConfermavarauto");
				}
			}
		}

		/// <summary>
		/// Flag se la variante è di default nella maschera di caricamento varianti
		/// </summary>
		[DataMember]
		[SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute]
		[SolraDex.AlyCE.DomainModel.Validations.Flag]
		public decimal FlgDefault {
			get { return this._flgDefault; }
			set {
				if (!Object.Equals(value, this._flgDefault)) {
					this.OnPropertyChanging("FlgDefault");
					this._flgDefault = value;
					this.OnPropertyChanged("FlgDefault");
				}
			}
		}

		/// <summary>
		/// Flag di descrizione della variante automatica
		/// </summary>
		[DataMember]
		[SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute]
		[SolraDex.AlyCE.DomainModel.Validations.Flag]
		public byte FlgDescrvarauto {
			// AperturaOpzioniGesColl is computed from this flag.
			get { return this._flgDescrvarauto; }
			set {
				if (!Object.Equals(value, this._flgDescrvarauto)) {
					this.OnPropertyChanging("FlgDescrvarauto");
					this._flgDescrvarauto = value;
					this.OnPropertyChanged("FlgDescrvarauto");
				}
			}
		}

		/// <summary>
		/// Flag intervallo di variabilità della variante
		/// </summary>
		[DataMember]
		[SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute]
		[SolraDex.AlyCE.DomainModel.Validations.Flag]
		public decimal FlgIntervvar {
			get { return this._flgIntervvar; }
			set {
				if (!Object.Equals(value, this._flgIntervvar)) {
					this.OnPropertyChanging("FlgIntervvar");
					this._flgIntervvar = value;
					this.OnPropertyChanged("FlgIntervvar");
				}
			}
		}

		/// <summary>
		/// Flag di variante obbligatoria
		/// </summary>
		[DataMember]
		[SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute]
		[SolraDex.AlyCE.DomainModel.Validations.Flag]
		public decimal FlgObblig {
			get { return this._flgObblig; }
			set {
				if (!Object.Equals(value, this._flgObblig)) {
					this.OnPropertyChanging("FlgObblig");
					this._flgObblig = value;
					this.OnPropertyChanged("FlgObblig");
				}
			}
		}

		/// <summary>
		/// Flag dove le varianti dello stesso raggruppamento compaiono accorpate
		/// </summary>
		[DataMember]
		[SolraDex.AlyCE.DomainModel.Validations.Flag]
		public decimal? FlgRaggr {
			// The only flag stored as nullable and without MandatoryAttribute, so a new instance
			// holds null here rather than 0.
			get { return this._flgRaggr; }
			set {
				if (!Object.Equals(value, this._flgRaggr)) {
					this.OnPropertyChanging("FlgRaggr");
					this._flgRaggr = value;
					this.OnPropertyChanged("FlgRaggr");
				}
			}
		}

		/// <summary>
		/// Flag che crea rigo automatico nella variante di destinazione
		/// </summary>
		[DataMember]
		[SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute]
		[SolraDex.AlyCE.DomainModel.Validations.Flag]
		public decimal FlgVarauto {
			// Automatica is computed from this flag.
			get { return this._flgVarauto; }
			set {
				if (!Object.Equals(value, this._flgVarauto)) {
					this.OnPropertyChanging("FlgVarauto");
					this._flgVarauto = value;
					this.OnPropertyChanged("FlgVarauto");
				}
			}
		}

		/// <summary>
		/// ID media per elaborazione documenti
		/// </summary>
		[DataMember]
		[SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(12,0)]
		public decimal? IdmediaCg99 {
			get { return this._idmediaCg99; }
			set {
				if (!Object.Equals(value, this._idmediaCg99)) {
					this.OnPropertyChanging("IdmediaCg99");
					this._idmediaCg99 = value;
					this.OnPropertyChanged("IdmediaCg99");
				}
			}
		}

		/// <summary>
		/// Descrizione dell'articolo base nella maschera di assegnamento
		/// </summary>
		[DataMember]
		[SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute]
		[SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(2,0)]
		[SolraDex.AlyCE.DomainModel.Validations.RangeOfValuesAttribute(RangeName = "ConfigVarianteComposizMG")]
		public decimal IndDescrart {
			get { return this._indDescrart; }
			set {
				if (!Object.Equals(value, this._indDescrart)) {
					this.OnPropertyChanging("IndDescrart");
					this._indDescrart = value;
					this.OnPropertyChanged("IndDescrart");
				}
			}
		}

		/// <summary>
		/// Indicatore di Eredità di Distinta Base; da <see cref="ConfigVarianteDiBaMG"/>
		/// </summary>
		[DataMember]
		[SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute]
		[SolraDex.AlyCE.DomainModel.Validations.RangeOfValuesAttribute(RangeName = "ConfigVarianteDiBaMG")]
		public byte IndErediba {
			get { return this._indErediba; }
			set {
				if (!Object.Equals(value, this._indErediba)) {
					this.OnPropertyChanging("IndErediba");
					this._indErediba = value;
					this.OnPropertyChanged("IndErediba");
				}
			}
		}

		/// <summary>
		/// Indicatore di aggiornamento delle griglie del corpo del documento
		/// </summary>
		[DataMember]
		[SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute]
		[SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(2,0)]
		[SolraDex.AlyCE.DomainModel.Validations.RangeOfValuesAttribute(RangeName = "ConfigVarianteRigheCorpoMG")]
		public decimal IndGengriddoc {
			get { return this._indGengriddoc; }
			set {
				if (!Object.Equals(value, this._indGengriddoc)) {
					this.OnPropertyChanging("IndGengriddoc");
					this._indGengriddoc = value;
					this.OnPropertyChanged("IndGengriddoc");
				}
			}
		}

		/// <summary>
		/// Indicatore di griglia di eredità della configurazione variante
		/// </summary>
		[DataMember]
		[SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute]
		[SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(2,0)]
		[SolraDex.AlyCE.DomainModel.Validations.RangeOfValuesAttribute(RangeName = "ConfigVarianteGestGrigliaMG")]
		public decimal IndGriglia {
			get { return this._indGriglia; }
			set {
				if (!Object.Equals(value, this._indGriglia)) {
					this.OnPropertyChanging("IndGriglia");
					this._indGriglia = value;
					this.OnPropertyChanged("IndGriglia");
				}
			}
		}

		/// <summary>
		/// Indicatore di visualizzazione codice variante nel corpo del documento
		/// </summary>
		[DataMember]
		[SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute]
		[SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(2,0)]
		[SolraDex.AlyCE.DomainModel.Validations.RangeOfValuesAttribute(RangeName = "ConfigVarianteCodDescrMG")]
		public decimal IndMostracod {
			get { return this._indMostracod; }
			set {
				if (!Object.Equals(value, this._indMostracod)) {
					this.OnPropertyChanging("IndMostracod");
					this._indMostracod = value;
					this.OnPropertyChanged("IndMostracod");
				}
			}
		}

		/// <summary>
		/// Natura delle variabili <see cref="ConfigVarianteNaturaMG"/>
		/// </summary>
		[DataMember]
		[SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute]
		[SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(2,0)]
		[SolraDex.AlyCE.DomainModel.Validations.RangeOfValuesAttribute(RangeName = "ConfigVarianteNaturaMG")]
		public decimal IndNatura {
			// TypeIndex exposes this value as an int.
			get { return this._indNatura; }
			set {
				if (!Object.Equals(value, this._indNatura)) {
					this.OnPropertyChanging("IndNatura");
					this._indNatura = value;
					this.OnPropertyChanged("IndNatura");
				}
			}
		}

		/// <summary>
		/// Indica se è necessario ereditare il prezzo e conto lavorazione dalla variante composizione figlio
		/// </summary>
		[DataMember]
		[SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute]
		[SolraDex.AlyCE.DomainModel.Validations.RangeOfValuesAttribute(RangeName = "ConfigVarianteComposizMGChild")]
		public byte IndPrclifor {
			get { return this._indPrclifor; }
			set {
				if (!Object.Equals(value, this._indPrclifor)) {
					this.OnPropertyChanging("IndPrclifor");
					this._indPrclifor = value;
					this.OnPropertyChanged("IndPrclifor");
				}
			}
		}

		/// <summary>
		/// Indicatore se la configurazione è di tipo prezzo
		/// <para>
		/// Combobox: Sconto, Maggiorazione, Prezzo unitario
		/// <code>
		///		0 = Sconto
		///		1 = Maggiorazione
		///		2 = Prezzo unitario
		/// </code>
		/// </para>
		/// </summary>
		[DataMember]
		[SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute]
		public byte IndPrezzo {
			// Unlike the other indicators, it carries no RangeOfValues or Flag attribute; the
			// codes listed above appear only in this summary.
			get { return this._indPrezzo; }
			set {
				if (!Object.Equals(value, this._indPrezzo)) {
					this.OnPropertyChanging("IndPrezzo");
					this._indPrezzo = value;
					this.OnPropertyChanged("IndPrezzo");
				}
			}
		}

		/// <summary>
		/// Flag di accettazione dell'avviso di progressivi lotti in variante in caso di subentro
		/// </summary>
		[DataMember]
		[SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute]
		[SolraDex.AlyCE.DomainModel.Validations.Flag]
		public byte IndProgconfig {
			get { return this._indProgconfig; }
			set {
				if (!Object.Equals(value, this._indProgconfig)) {
					this.OnPropertyChanging("IndProgconfig");
					this._indProgconfig = value;
					this.OnPropertyChanged("IndProgconfig");
				}
			}
		}

		/// <summary>
		/// Indica se la config è di quantità
		/// </summary>
		[DataMember]
		[SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute]
		public byte IndQta {
			get { return this._indQta; }
			set {
				if (!Object.Equals(value, this._indQta)) {
					this.OnPropertyChanging("IndQta");
					this._indQta = value;
					this.OnPropertyChanged("IndQta");
				}
			}
		}

		/// <summary>
		/// Combo - Non riordinare, Riordina distinta nella variante, Riordina distinta nel documento
		/// </summary>
		[DataMember]
		[SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute]
		public byte IndRigaordine {
			get { return this._indRigaordine; }
			set {
				if (!Object.Equals(value, this._indRigaordine)) {
					this.OnPropertyChanging("IndRigaordine");
					this._indRigaordine = value;
					this.OnPropertyChanged("IndRigaordine");
				}
			}
		}

		/// <summary>
		/// Numero di decimali gestiti per la variabile della configurazione
		/// </summary>
		[DataMember]
		[SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(2,0)]
		public decimal? Numdec {
			// Exposed to the contract as an int through the explicit Numdec implementation, with
			// null mapped to 0.
			get { return this._numdec; }
			set {
				if (!Object.Equals(value, this._numdec)) {
					this.OnPropertyChanging("Numdec");
					this._numdec = value;
					this.OnPropertyChanged("Numdec");
				}
			}
		}

		/// <summary>
		/// Numero dei caratteri massimi accettati dalla configurazione
		/// </summary>
		[DataMember]
		[SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(2,0)]
		public decimal? Numint {
			get { return this._numint; }
			set {
				if (!Object.Equals(value, this._numint)) {
					this.OnPropertyChanging("Numint");
					this._numint = value;
					this.OnPropertyChanged("Numint");
				}
			}
		}

		/// <summary>
		/// Percentuale di predisposizione della maggiorazione
		/// </summary>
		[DataMember]
		[SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(6,3)]
		public decimal? Percmagg {
			get { return this._percmagg; }
			set {
				if (!Object.Equals(value, this._percmagg)) {
					this.OnPropertyChanging("Percmagg");
					this._percmagg = value;
					this.OnPropertyChanged("Percmagg");
				}
			}
		}

		/// <summary>
		/// Descrizione articolo base - Posizione finale
		/// </summary>
		[DataMember]
		[SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(3,0)]
		public decimal? Posfindescr {
			get { return this._posfindescr; }
			set {
				if (!Object.Equals(value, this._posfindescr)) {
					this.OnPropertyChanging("Posfindescr");
					this._posfindescr = value;
					this.OnPropertyChanged("Posfindescr");
				}
			}
		}

		/// <summary>
		/// Descrizione articolo base - Posizione iniziale
		/// </summary>
		[DataMember]
		[SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(3,0)]
		public decimal? Posinizdescr {
			get { return this._posinizdescr; }
			set {
				if (!Object.Equals(value, this._posinizdescr)) {
					this.OnPropertyChanging("Posinizdescr");
					this._posinizdescr = value;
					this.OnPropertyChanged("Posinizdescr");
				}
			}
		}

		/// <summary>
		/// Prezzo della variabile
		/// </summary>
		[DataMember]
		[SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(17,6)]
		public decimal? Prezzo {
			get { return this._prezzo; }
			set {
				if (!Object.Equals(value, this._prezzo)) {
					this.OnPropertyChanging("Prezzo");
					this._prezzo = value;
					this.OnPropertyChanged("Prezzo");
				}
			}
		}

		/// <summary>
		/// Quantità di default della configurazione
		/// </summary>
		[DataMember]
		[SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(14,6)]
		public decimal? Qta {
			get { return this._qta; }
			set {
				if (!Object.Equals(value, this._qta)) {
					this.OnPropertyChanging("Qta");
					this._qta = value;
					this.OnPropertyChanged("Qta");
				}
			}
		}

		/// <summary>
		/// Numero di ordine della configurazione nel gruppo pannello
		/// </summary>
		[DataMember]
		[SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(2,0)]
		public decimal? Seqdescr {
			get { return this._seqdescr; }
			set {
				if (!Object.Equals(value, this._seqdescr)) {
					this.OnPropertyChanging("Seqdescr");
					this._seqdescr = value;
					this.OnPropertyChanged("Seqdescr");
				}
			}
		}

		/// <summary>
		/// Dimensione max del campo
		/// </summary>
		[DataMember]
		[SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(2,0)]
		public decimal? Size {
			// Read by the explicit IConfigVarianteContract.Size implementation, which turns null
			// into 0.
			get { return this._size; }
			set {
				if (!Object.Equals(value, this._size)) {
					this.OnPropertyChanging("Size");
					this._size = value;
					this.OnPropertyChanged("Size");
				}
			}
		}

		/// <summary>
		/// Flag di validità
		/// </summary>
		[DataMember]
		[SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(1)]
		public string Valido {
			get { return this._valido; }
			set {
				if (!Object.Equals(value, this._valido)) {
					this.OnPropertyChanging("Valido");
					this._valido = value;
					this.OnPropertyChanged("Valido");
				}
			}
		}

		/// <summary>
		/// Il valore di default se la variabile è progressiva
		/// </summary>
		[DataMember]
		[SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(20)]
		[SolraDex.AlyCE.DomainModel.Validations.UpperCaseAttribute]
		public string Vardefault {
			// UpperCaseAttribute is metadata only: the setter stores the text exactly as given,
			// without changing its case.
			get { return this._vardefault; }
			set {
				if (!Object.Equals(value, this._vardefault)) {
					this.OnPropertyChanging("Vardefault");
					this._vardefault = value;
					this.OnPropertyChanged("Vardefault");
				}
			}
		}
		#region Complex Properties
		/// <summary>
		/// Chiave primaria
		/// </summary>
		public ConfigVarianteMGKey CurrentKey {
			// The cast throws InvalidCastException if the base key is of another type, and a null
			// base key passes through the cast as null.
			get {
				return (ConfigVarianteMGKey)((IEntityWithKey)this).CurrentKey;
			}
		}
		#endregion

		#region Child Properties

		private OpzioneMGSet _opzioni;

		[InternalMultipleRelation()]
		[DataMember]
		public OpzioneMGSet Opzioni {
			// Lazily creates an empty set when the field is null, for instance after the setter
			// stored null, and registers it as a child collection before returning it.
			get {
				if (this._opzioni == null) {
					this._opzioni = new OpzioneMGSet(this);
					this.AddChildrenCollection(this._opzioni);
				}
				return this._opzioni;
			}

			// The old set is removed from the child collections before the new one is added, so
			// only the current set stays registered. Assigning the same instance again does
			// nothing.
			internal set {
				if (!Object.Equals(value, this._opzioni)) {
					this.OnPropertyChanging("Opzioni");
					if (this._opzioni != null) {
						this.RemoveChildrenCollection(this._opzioni);
					}
					this._opzioni = value;
					this.AddChildrenCollection(this._opzioni);
					this.OnPropertyChanged("Opzioni");
				}
			}
		}

		private RaggruppamentoVarianteMGSet _raggruppamenti;

		[DataMember]
		[InternalMultipleRelation()]
		public RaggruppamentoVarianteMGSet Raggruppamenti {
			get {
				if (this._raggruppamenti == null) {
					this._raggruppamenti = new RaggruppamentoVarianteMGSet(this);
					this.AddChildrenCollection(this._raggruppamenti);
				}
				return this._raggruppamenti;
			}

			// Same replace sequence as Opzioni: notify changing, unregister the old set, register
			// the new one, then notify changed.
			internal set {
				if (!Object.Equals(value, this._raggruppamenti)) {
					this.OnPropertyChanging("Raggruppamenti");
					if (this._raggruppamenti != null) {
						this.RemoveChildrenCollection(this._raggruppamenti);
					}
					this._raggruppamenti = value;
					this.AddChildrenCollection(this._raggruppamenti);
					this.OnPropertyChanged("Raggruppamenti");
				}
			}
		}
		#endregion

		/// <summary>
		/// The identity rule: two instances are equal when base.Equals accepts them, their
		/// Codicevar and DittaCg18 match, and the base check on added items passes. DescrVar and
		/// every other column are ignored.
		/// </summary>
		public override bool Equals(object obj) {
			var toCompare = obj as ConfigVarianteMG;
			// This must run first: toCompare is dereferenced below without a null check, so any
			// object that is not a ConfigVarianteMG has to be turned away here.
			if (!base.Equals(obj)) {
				return false;
			}
			// Decimal comparison ignores scale, so DittaCg18 values of 1m and 1.00m count as the
			// same.
			if (!(Object.Equals(this.Codicevar, toCompare.Codicevar))
						|| !(Object.Equals(this.DittaCg18, toCompare.DittaCg18)))
			{
				return false;
			}
			if (!base.CustomEqualityEvaluationForAddedItems(toCompare))
			{
				return false;
			}
			// The class itself does not implement ICanExtendEntityEquals, so this branch only
			// applies to a derived type that does. In that case the extra comparison decides the
			// result.
			var extendEntityEquals = this as ICanExtendEntityEquals<ConfigVarianteMG>;
			if (extendEntityEquals == null) {
				return true;
			}
			return extendEntityEquals.ExtendEquals(toCompare);
		}

		/// <summary>
		/// Built from the same two values as Equals, so equal instances hash alike. Changing
		/// Codicevar or DittaCg18 while an instance sits in a hash-based collection therefore
		/// leaves it under its old hash.
		/// </summary>
		public override int GetHashCode() {
			// A null Codicevar adds 0; for example, null with DittaCg18 1 hashes to 0 XOR the hash
			// of 1m. Decimal hashing ignores scale, so 1m and 1.00m give the same hash.
			var result = (this.Codicevar != null ? this.Codicevar.GetHashCode() : 0) ^ this.DittaCg18.GetHashCode();
			var extendEntityEquals = this as ICanExtendEntityEquals<ConfigVarianteMG>;
			if (extendEntityEquals == null) {
				return result;
			}
			return result ^ extendEntityEquals.ExtendGetHashCode();
		}

		public static bool operator ==(ConfigVarianteMG obj, ConfigVarianteMG other) {
			// The object casts avoid calling this operator again. Two nulls are equal, a null left
			// side equals only a null right side, and a non-null left side delegates to Equals.
			return (object) obj == null ? (object) other == null : obj.Equals(other);
		}

		public static bool operator !=(ConfigVarianteMG obj, ConfigVarianteMG other) {
			// Defined through == so that the two operators can never disagree.
			return !(obj == other);
		}

		/// <summary>
		/// Creates an unbound key that keeps its own Codicevar and DittaCg18 values.
		/// </summary>
		public override IEntityKey CreateKey() {
			return new ConfigVarianteMGKey();
		}
		/// <summary>
		/// Creates a key bound to the given entity; the cast throws InvalidCastException if the
		/// entity is not a ConfigVarianteMG.
		/// </summary>
		public override IEntityKey CreateKey(IEntity currentEntity) {
			return new ConfigVarianteMGKey((ConfigVarianteMG)currentEntity);
		}

		/// <summary>
		/// Composite key made of Codicevar and DittaCg18. Its behaviour depends on whether
		/// EntityOwner is set.
		/// </summary>
		[DataContract(IsReference=true)]
		public class ConfigVarianteMGKey : SolraDex.AlyCE.DomainModel.BaseKey {
			public ConfigVarianteMGKey() {
			}

			/// <summary>
			/// Passes the entity to the base key; the getters below rely on EntityOwner for
			/// delegation.
			/// </summary>
			public ConfigVarianteMGKey(ConfigVarianteMG currentEntity):
				base (currentEntity) {
			}

			private string _codicevar;
			[DataMember()]
			public string Codicevar {
				// With an owner, the local field is ignored and the owner's current Codicevar is
				// returned, so later changes made directly on the entity show up through the key.
				get {
					if (this.EntityOwner != null) {
						return ((ConfigVarianteMG)this.EntityOwner).Codicevar;
					}
					return this._codicevar;
				}
				// Stores the value locally and, with an owner, also sets it on the entity, which
				// raises that entity's notifications. For example, after key.Codicevar = "A" and
				// then entity.Codicevar = "B", the key reads "B" while its field still holds "A".
				set {
					this._codicevar = value;
					if (this.EntityOwner != null) {
					 	((ConfigVarianteMG)this.EntityOwner).Codicevar = value;
					}
				}
			}

			private decimal _dittaCg18;
			[DataMember()]
			public decimal DittaCg18 {
				get {
					if (this.EntityOwner != null) {
						return ((ConfigVarianteMG)this.EntityOwner).DittaCg18;
					}
					return this._dittaCg18;
				}
				// Same write-through as Codicevar: local copy always, owner updated only when
				// present.
				set {
					this._dittaCg18 = value;
					if (this.EntityOwner != null) {
					 	((ConfigVarianteMG)this.EntityOwner).DittaCg18 = value;
					}
				}
			}
		}

		/// <summary>
		/// Elenca le costanti per le colonne del database
		/// </summary>
		public static class DatabaseInformations {
			/// <summary>
			/// One column constant for each backing field. The unmapped properties and the two
			/// child sets have no column here.
			/// </summary>
			public const string TableName = "MG5F_DIMECONF";

			public const string Codicevar = "MG5F_CODICEVAR";
			public const string DescrVar = "MG5F_DESCR_VAR";
			public const string DittaCg18 = "MG5F_DITTA_CG18";
			public const string FlgConfermavarauto = "MG5F_FLGCONFERMAVARAUTO";
			public const string FlgDefault = "MG5F_FLGDEFAULT";
			public const string FlgDescrvarauto = "MG5F_FLGDESCRVARAUTO";
			public const string FlgIntervvar = "MG5F_FLGINTERVVAR";
			public const string FlgObblig = "MG5F_FLGOBBLIG";
			public const string FlgRaggr = "MG5F_FLGRAGGR";
			public const string FlgVarauto = "MG5F_FLGVARAUTO";
			public const string IdmediaCg99 = "MG5F_IDMEDIA_CG99";
			public const string IndDescrart = "MG5F_INDDESCRART";
			public const string IndErediba = "MG5F_INDEREDIBA";
			public const string IndGengriddoc = "MG5F_INDGENGRIDDOC";
			public const string IndGriglia = "MG5F_INDGRIGLIA";
			public const string IndMostracod = "MG5F_INDMOSTRACOD";
			public const string IndNatura = "MG5F_INDNATURA";
			public const string IndPrclifor = "MG5F_INDPRCLIFOR";
			public const string IndPrezzo = "MG5F_INDPREZZO";
			public const string IndProgconfig = "MG5F_INDPROGCONFIG";
			public const string IndQta = "MG5F_INDQTA";
			public const string IndRigaordine = "MG5F_INDRIGAORDINE";
			public const string Numdec = "MG5F_NUMDEC";
			public const string Numint = "MG5F_NUMINT";
			public const string Percmagg = "MG5F_PERCMAGG";
			public const string Posfindescr = "MG5F_POSFINDESCR";
			public const string Posinizdescr = "MG5F_POSINIZDESCR";
			public const string Prezzo = "MG5F_PREZZO";
			public const string Qta = "MG5F_QTA";
			public const string Seqdescr = "MG5F_SEQDESCR";
			public const string Size = "MG5F_SIZE";
			public const string Valido = "MG5F_VALIDO";
			public const string Vardefault = "MG5F_VARDEFAULT";
		}
		/// <summary>
		/// Elenca le costanti di tipo stringa e codice per l'entità
		/// </summary>
		public static class Informations {
			/// <summary>
			/// Entity and set names, plus one constant for each data member, including the two
			/// child sets. The property-name values equal the strings passed to OnPropertyChanging
			/// and OnPropertyChanged in the setters.
			/// </summary>
			public const string EntityName = "ConfigVarianteMG";
			public const string EntitySetName = "ConfigVarianteMGSet";
			public const string Codicevar = "Codicevar";
			public const string DescrVar = "DescrVar";
			public const string DittaCg18 = "DittaCg18";
			public const string FlgConfermavarauto = "FlgConfermavarauto";
			public const string FlgDefault = "FlgDefault";
			public const string FlgDescrvarauto = "FlgDescrvarauto";
			public const string FlgIntervvar = "FlgIntervvar";
			public const string FlgObblig = "FlgObblig";
			public const string FlgRaggr = "FlgRaggr";
			public const string FlgVarauto = "FlgVarauto";
			public const string IdmediaCg99 = "IdmediaCg99";
			public const string IndDescrart = "IndDescrart";
			public const string IndErediba = "IndErediba";
			public const string IndGengriddoc = "IndGengriddoc";
			public const string IndGriglia = "IndGriglia";
			public const string IndMostracod = "IndMostracod";
			public const string IndNatura = "IndNatura";
			public const string IndPrclifor = "IndPrclifor";
			public const string IndPrezzo = "IndPrezzo";
			public const string IndProgconfig = "IndProgconfig";
			public const string IndQta = "IndQta";
			public const string IndRigaordine = "IndRigaordine";
			public const string Numdec = "Numdec";
			public const string Numint = "Numint";
			public const string Percmagg = "Percmagg";
			public const string Posfindescr = "Posfindescr";
			public const string Posinizdescr = "Posinizdescr";
			public const string Prezzo = "Prezzo";
			public const string Qta = "Qta";
			public const string Seqdescr = "Seqdescr";
			public const string Size = "Size";
			public const string Valido = "Valido";
			public const string Vardefault = "Vardefault";
			public const string Opzioni = "Opzioni";
			public const string Raggruppamenti = "Raggruppamenti";
		}
	}
}
