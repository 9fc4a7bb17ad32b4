/*
 * Holds one row of the DO30_DOCCORPO table as an entity, with a nested key class and two classes
 * of name constants. Most scalar properties store into a private field and call
 * OnPropertyChanging/OnPropertyChanged only when Object.Equals says the value changed. Lookup
 * relations (article, tax codes, four exclusions, expense, fixed text) also copy a code read by
 * name from the looked-up entity into an internal column. Ditta and NumReg are read from the
 * attached DocumentoTestataMG parent, and with ProgrRiga they form the key that Equals,
 * GetHashCode and DocumentoCorpoMGKey use. Single child relations park a child detached by a null
 * assignment in a Removed* property, which GetRemovableEntities yields; child sets are built in
 * the constructor and registered with AddChildrenCollection.
 */
#pragma warning disable 1591

namespace SolraDex.Alyante.MG_Documenti {
	using System;
	using System.Collections.Generic;
	using System.ComponentModel.DataAnnotations;
	using System.Runtime.Serialization;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.Validations;
	using SolraDex.Alyante.CO_Extendibility;
	using SolraDex.Alyante.CO_TabelleModulo;
	using SolraDex.Alyante.MG_TabelleModulo;
	using SolraDex.AlyCE.Dal;
	using SolraDex.AlyCE.Protocol;

	#region Entity Class
	///	<summary>
	///	DocumentoCorpoMG: Entity che rappresenta la tabella "DO30_DOCCORPO" nel database.
	///	Righe dei documenti
	///	<para>
	///	Eredita da <see cref="BaseEntity" />
	///	</para>
	///	</summary>
	[MetadataType(typeof(DocumentoCorpoMG_Validations))]
	[DataContract(IsReference = true)]
	public class DocumentoCorpoMG : BaseEntity, IEntityWithTypedKey<DocumentoCorpoMG.DocumentoCorpoMGKey>, IWithStatoAttuale {
	#endregion

	#region Extensibility Method Definitions
        #endregion

		#region Child Entities

		/// <summary>
		/// Receives the previous DocumentoCorpoCOINMG only when that property is set to null.
		/// GetRemovableEntities yields it later. Because it is a DataMember, the detached child is
		/// serialized with the row instead of being dropped.
		/// </summary>
		[DataMember]
		internal DocumentoCorpoCOINMG RemovedDocumentoCorpoCOINMG { get; set; }

		#endregion

		#region Parent Entities
        #endregion

		#region External Entities

		/// <summary>
		/// Filled by the StatoAttualeCO setter when the state is set to null, so the old state can
		/// still be reached through GetRemovableEntities. It stays null while a state is attached
		/// or was never detached.
		/// </summary>
		[DataMember]
		internal StatoAttualeCO RemovedStatoAttualeCO { get; set; }

		#endregion

        #region IWithStatoAttuale Members

        /// <summary>
        /// Exposes the StatoAttualeCO relation through the interface without a second field, so the
        /// interface and the public property can never disagree. It returns null until a state is
        /// attached.
        /// </summary>
        IStatoAttualeInfo IWithStatoAttuale.Stato {
		    get { return StatoAttualeCO; }
        }

		/// <summary>
		/// Returns Do30Guid, which the StatoAttualeCO setter overwrites with the attached state's
		/// "Guid" property. After a state is attached, callers using the interface see the same
		/// Guid as the state itself. Detaching a state does not reset it.
		/// </summary>
		Guid IWithStatoAttuale.Guid {
			get { return Do30Guid; }
		}

        #endregion

		#region Private Fields
		/// <summary>
		/// Each field backs exactly one property below and is written directly only by that
		/// property's setter, except where a comment says otherwise. Nullable types let a column
		/// hold no value. Non-nullable ones start at the type's default (0 for numbers, false for
		/// bool) until a setter runs.
		/// </summary>
		private string _alivaCg28;
		private string _alivacompCg28;
		private string _alivaeffCg28;
		private decimal? _altezza;
		private short? _alyanteState;
		private string _barcode;
		private decimal? _base;
		private decimal? _capacita;
		private decimal? _causmagMg51;
		private string _cig;
		private string _codabbFa02;
		private string _codartcampMg94;
		private string _codartcli;
		private string _codartfor;
		private string _codartMg66;
		private string _coddepcolMg58;
		private string _coddepdistMg58;
		private string _coddepMg58;
		private string _codescl1Mg82;
		private string _codescl2Mg82;
		private string _codescl3Mg82;
		private string _codescl4Mg82;
		private decimal? _codfasePd12;
		private string _codgrucampMg94;
		private string _codpagCg62;
		private string _codschedaMg42;
		private decimal _codsedeCg31;
		private string _codspesaMg04;
		private string _codtestofixMg62;
		private decimal _colli;
		private decimal _costotot;
		private decimal? _costototVal;
		private string _cpmerceCg24;
		private string _cup;
		private string _descart;
		private string _descartl;
		/// <summary>
		/// Returned by Ditta only while no parent is attached. While a parent is attached, the
		/// Ditta setter still writes this field silently, so after detaching, the row reports the
		/// last value copied from the parent.
		/// </summary>
		private decimal _ditta;
		/// <summary>
		/// Written by the Do30Guid setter and, indirectly, by the StatoAttualeCO setter. It is the
		/// value the IWithStatoAttuale.Guid member returns.
		/// </summary>
		private Guid _do30Guid;
		private string _estdescart;
		private string _estdescartl;
		private decimal? _fatconv;
		private decimal? _fatconvcf;
		private int _flgAgggrupf;
		private int _flgAggmagaz;
		private decimal _flgAlivaeffvar;
		private int _flgCaricpf;
		private int _flgContribinteg;
		private int _flgContribprev;
		private int _flgDastgior;
		private int? _flgEsclasspart;
		private int _flgEsclscpiede;
		private int _flgEsclspese;
		private int _flgEsclstamp;
		private int _flgEspldist;
		private int _flgEst;
		private int _flgEvasval;
		private int _flgIvaagincl;
		private int _flgIvacomp;
		private int _flgIvandincl;
		private int _flgIvaprincl;
		private int _flgIvarid;
		private int? _flgIvaverde;
		private int _flgMovimacc;
		private int _flgMovimdesc;
		private int _flgMovimimp;
		private decimal _flgNocamb;
		private int _flgNoprov;
		private int _flgOramin;
		private int _flgPers;
		private bool? _flgPriceDiscForce;
		private bool _flgPrscvar;
		private int _flgQtacontr;
		private int _flgRitacc;
		private int _flgRitenas;
		private int _flgSpdefile;
		private int _flgStamgior;
		private int _flgStampdist;
		private int _flgStetic;
		private int _flgStpart;
		private int? _idCo1a;
		private decimal? _idconfbaseCm12;
		private decimal? _iddisbaPd95;
		private decimal? _idmediaCg99;
		private decimal _impnetscp;
		private decimal? _impnetscpVal;
		private decimal _importo;
		private decimal _importoiva;
		private decimal? _importoivaVal;
		private decimal? _importoVal;
		private byte _indaliqtipo;
		private byte _indcalcpre1;
		private byte _indcalcpre2;
		private byte _indcalcprecf;
		private byte _indcalcqta1;
		private byte _indcalcqta2;
		private byte _indcalcqtacf;
		private byte _indcosvend;
		private decimal _inddbcong;
		private byte? _indinizfine;
		private byte _indlisacqven;
		private byte? _indlisfisso;
		private byte? _indlisprior;
		private byte _indmaguntot;
		private byte _indmerceart62;
		private byte? _indomadestriv;
		private decimal _indorigfabb;
		private byte _indprovriga;
		private byte _indtipodati;
		private byte? _indtipoespkit;
		private byte _indtipoomag;
		private byte _indtiporiga;
		private byte? _indtotaliz;
		private byte _indvalorizdiba;
		private decimal? _ivaag;
		private decimal? _ivand;
		private decimal? _ivapr;
		private string _lineaFa05;
		private decimal _magimp;
		private decimal _magper1;
		private decimal _magper2;
		private decimal _margimplorscp;
		private decimal _margimpnetscp;
		private decimal _margmedlorscp;
		private decimal _margmednetscp;
		private decimal? _numlisfisso;
		private decimal? _numlistcosvend;
		private decimal? _numlistdiba;
		/// <summary>
		/// Plays the same role for NumReg that _ditta plays for Ditta. It is read only when Parent
		/// is null and is refreshed silently whenever a parent is assigned.
		/// </summary>
		private string _numReg;
		private string _numregcolCo99;
		private string _opzioneMg5e;
		private decimal? _pesol;
		private decimal? _peson;
		private decimal _prezzo1;
		private decimal _prezzo1iva;
		private decimal _prezzo2;
		private decimal _prezzo2iva;
		private decimal? _prezzocf;
		private decimal? _prezzocfiva;
		private decimal? _profondita;
		private decimal? _progconfcomm;
		private decimal? _progpadre;
		private decimal? _progpkit;
		private decimal _progrRiga;
		private decimal? _progvisuasta;
		private decimal? _pzconf;
		private decimal _qta1;
		private decimal? _qta2;
		private decimal? _qtacf;
		private decimal? _qtalib1;
		private decimal? _qtalib2;
		private decimal? _qtalib3;
		private decimal? _qtalib4;
		private decimal? _repartoreg;
		private decimal _scimp;
		private decimal _scper1;
		private decimal _scper2;
		private decimal _scper3;
		private decimal _scper4;
		private decimal _scper5;
		private decimal _scper6;
		private int? _stagioneMg5t;
		private string _svar1;
		private string _svar2;
		private decimal? _tara;
		private string _um1;
		private string _um2;
		private string _umcapac;
		private string _umcf;
		private string _umpeso;
		private string _umvolume;
		private decimal? _vallib1;
		private decimal? _vallib2;
		private decimal? _vallib3;
		private decimal? _vallib4;
		private string _valutaCg08;
		private decimal? _volume;
		/// <summary>
		/// The four single-child fields and _statoAttualeCO start null and change only through
		/// their internal setters. The five set fields are filled in the constructor and otherwise
		/// lazily by their getters.
		/// </summary>
		private DocumentoCorpoCOINMG _documentoCorpoCOINMG;
		private DocumentoCorpoEstesoMGSet _rigaEstesa;
		private DocumentoCorpoLottoMGSet _rigaLotti;
		private DocumentoCorpoOrdineMG _rigaOrdine;
		private DocumentoCorpoPersonalizzatoMGSet _rigaPersonalizzata;
		private DocumentoCorpoProgettiMG _documentoCorpoProgettiMG;
		private DocumentoCorpoProvvigioniMGSet _documentoCorpoProvvigioniMG;
		private DocumentoCorpoRateiMG _documentoCorpoRateiMG;
		private DocumentoCorpoRiferimentoMGSet _rigaRiferimenti;
		private StatoAttualeCO _statoAttualeCO;
		#endregion

		#region Constructors

		/// <summary>
		/// Costruttore.
		/// </summary>
		static DocumentoCorpoMG() {
			// Registers a type description provider so that TypeDescriptor-based code sees the
			// attributes declared on DocumentoCorpoMG_Validations as if they were on this class.
			// It runs once per AppDomain, before the first instance or static member is used, and
			// it works together with the MetadataType attribute on the class.
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(DocumentoCorpoMG), typeof(DocumentoCorpoMG_Validations)), typeof(DocumentoCorpoMG));
		}

		/// <summary>
		/// Costruttore.
		/// </summary>
		public DocumentoCorpoMG() {
			// Writing the field directly sets the start value without raising change events. The
			// Indtipoomag property itself carries a RangeOfValues named "TipoOmaggio".
			_indtipoomag = 0;
			// The five child sets go through their internal setters rather than the fields. Since
			// each field is still null, the setter skips RemoveChildrenCollection, calls
			// AddChildrenCollection and raises the change events during construction. Each set
			// receives this row as its owner.
			this.RigaEstesa = new DocumentoCorpoEstesoMGSet(this);
			this.RigaLotti = new DocumentoCorpoLottoMGSet(this);
			this.RigaPersonalizzata = new DocumentoCorpoPersonalizzatoMGSet(this);
			this.DocumentoCorpoProvvigioniMG = new DocumentoCorpoProvvigioniMGSet(this);
			this.RigaRiferimenti = new DocumentoCorpoRiferimentoMGSet(this);
		}
		#endregion

		#region Entity Properties

		/// <summary>
		/// This column has a private setter, so outside the class it can change only through the
		/// CodIvaCO relation. That setter copies the related entity's "CodiceIva" into it, or null
		/// when the relation is cleared.
		/// </summary>
		[DataMember]
		[MaxTextLength(4)]
		internal string AlivaCg28 {
			get  {
				return _alivaCg28;
			}
			private set  {
				// The pattern used by every plain setter: Object.Equals boxes both values, and an
				// event pair is raised only on a real change. Strings compare ordinally and
				// case-sensitively, so "ab" to "AB" raises events, and null to "" counts as a
				// change. For nullable types, null to null does not.
				if (!Object.Equals(value, _alivaCg28)) {
					OnPropertyChanging("AlivaCg28");
					_alivaCg28 = value;
					OnPropertyChanged("AlivaCg28");
				}
			}
		}

		/// <summary>
		/// Unlike AlivaCg28 and AlivaeffCg28, this column is public and settable, and no relation
		/// property in this class writes it. Callers set the code string directly.
		/// </summary>
		[DataMember]
		[MaxTextLength(4)]
		public string AlivacompCg28 {
			get  {
				return _alivacompCg28;
			}
			set  {
				if (!Object.Equals(value, _alivacompCg28)) {
					OnPropertyChanging("AlivacompCg28");
					_alivacompCg28 = value;
					OnPropertyChanged("AlivacompCg28");
				}
			}
		}

		/// <summary>
		/// Written only by the CodIvaCOEff setter, which copies "CodiceIva" from the second
		/// tax-code relation. It stays independent of AlivaCg28 even when both relations point at
		/// the same kind of entity.
		/// </summary>
		[DataMember]
		[MaxTextLength(4)]
		internal string AlivaeffCg28 {
			get  {
				return _alivaeffCg28;
			}
			private set  {
				if (!Object.Equals(value, _alivaeffCg28)) {
					OnPropertyChanging("AlivaeffCg28");
					_alivaeffCg28 = value;
					OnPropertyChanged("AlivaeffCg28");
				}
			}
		}

		/// <summary>
		/// Decimal equality ignores trailing zeros. If 1.5 is stored and 1.50 is assigned,
		/// Object.Equals returns true, no events fire, and the field keeps 1.5 with its original
		/// scale. The same holds for every decimal property in this class.
		/// </summary>
		[DataMember]
		[WellFormedNumber(12, 5)]
		public decimal? Altezza {
			get  {
				return _altezza;
			}
			set  {
				if (!Object.Equals(value, _altezza)) {
					OnPropertyChanging("Altezza");
					_altezza = value;
					OnPropertyChanged("Altezza");
				}
			}
		}

		/// <summary>
		/// This property appears in Informations, but DatabaseInformations has no column constant
		/// for it. Code that maps properties to columns through those constants finds nothing for
		/// AlyanteState.
		/// </summary>
		[DataMember]
		public short? AlyanteState {
			get  {
				return _alyanteState;
			}
			set  {
				if (!Object.Equals(value, _alyanteState)) {
					OnPropertyChanging("AlyanteState");
					_alyanteState = value;
					OnPropertyChanged("AlyanteState");
				}
			}
		}

		[DataMember]
		[MaxTextLength(25)]
		public string Barcode {
			get  {
				return _barcode;
			}
			set  {
				if (!Object.Equals(value, _barcode)) {
					OnPropertyChanging("Barcode");
					_barcode = value;
					OnPropertyChanged("Barcode");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(12, 5)]
		public decimal? Base {
			get  {
				return _base;
			}
			set  {
				if (!Object.Equals(value, _base)) {
					OnPropertyChanging("Base");
					_base = value;
					OnPropertyChanged("Base");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(12, 5)]
		public decimal? Capacita {
			get  {
				return _capacita;
			}
			set  {
				if (!Object.Equals(value, _capacita)) {
					OnPropertyChanging("Capacita");
					_capacita = value;
					OnPropertyChanged("Capacita");
				}
			}
		}

		/// <summary>
		/// No relation property here writes this code, so it is set directly even though its name
		/// follows the pattern of the relation-fed columns.
		/// </summary>
		[DataMember]
		[WellFormedNumber(4, 0)]
		public decimal? CausmagMg51 {
			get  {
				return _causmagMg51;
			}
			set  {
				if (!Object.Equals(value, _causmagMg51)) {
					OnPropertyChanging("CausmagMg51");
					_causmagMg51 = value;
					OnPropertyChanged("CausmagMg51");
				}
			}
		}

		[DataMember]
		[MaxTextLength(10)]
		public string Cig {
			get  {
				return _cig;
			}
			set  {
				if (!Object.Equals(value, _cig)) {
					OnPropertyChanging("Cig");
					_cig = value;
					OnPropertyChanged("Cig");
				}
			}
		}

		[DataMember]
		[MaxTextLength(10)]
		public string CodabbFa02 {
			get  {
				return _codabbFa02;
			}
			set  {
				if (!Object.Equals(value, _codabbFa02)) {
					OnPropertyChanging("CodabbFa02");
					_codabbFa02 = value;
					OnPropertyChanged("CodabbFa02");
				}
			}
		}

		[DataMember]
		[MaxTextLength(10)]
		public string CodartcampMg94 {
			get  {
				return _codartcampMg94;
			}
			set  {
				if (!Object.Equals(value, _codartcampMg94)) {
					OnPropertyChanging("CodartcampMg94");
					_codartcampMg94 = value;
					OnPropertyChanged("CodartcampMg94");
				}
			}
		}

		[DataMember]
		[MaxTextLength(25)]
		public string Codartcli {
			get  {
				return _codartcli;
			}
			set  {
				if (!Object.Equals(value, _codartcli)) {
					OnPropertyChanging("Codartcli");
					_codartcli = value;
					OnPropertyChanged("Codartcli");
				}
			}
		}
		#endregion

		#region External entities Properties and Fields

		/// <summary>
		/// Holds the related article instance. The column CodartMg66 is what identifies it in the
		/// row, and the setter below keeps the two in step.
		/// </summary>
		private ArticoloMG _articoloMG;

		[DataMember]
		[ExternalRelation]
		public ArticoloMG ArticoloMG {
			get  {
				return _articoloMG;
			}
			set  {
				if (!Object.Equals(value, _articoloMG)) {
					OnPropertyChanging("ArticoloMG");
					_articoloMG = value;

					// The field is stored before this branch, so the ArticoloMG getter used in the
					// casts already returns the new value. Swapping the order would copy codes
					// from the previous article.
					if (value != null) {
						// GetPropertyValue reads by property name, so renaming CodiceArticoloMG or
						// OpzioneMg5e on the article breaks this copy only at run time. The
						// (string) cast throws InvalidCastException if the value is not a string,
						// while a null value passes through.
						CodartMg66 = (string) ((BaseEntity) ArticoloMG).GetPropertyValue("CodiceArticoloMG");
						OpzioneMg5e = (string) ((BaseEntity) ArticoloMG).GetPropertyValue("OpzioneMg5e");
					}
					else {
						CodartMg66 = null;
						OpzioneMg5e = null;
					}
					// Listeners get ArticoloMG-changing, then the CodartMg66 and OpzioneMg5e
					// pairs, then ArticoloMG-changed. A handler on the outer change therefore sees
					// the code columns already updated.
					OnPropertyChanged("ArticoloMG");
				}
			}
		}

		[DataMember]
		[MaxTextLength(25)]
		public string Codartfor {
			get  {
				return _codartfor;
			}
			set  {
				if (!Object.Equals(value, _codartfor)) {
					OnPropertyChanging("Codartfor");
					_codartfor = value;
					OnPropertyChanged("Codartfor");
				}
			}
		}

		/// <summary>
		/// Internal with a private setter. Its only writer in this class is the ArticoloMG setter,
		/// so the code and the related article stay consistent unless code inside this class writes
		/// it.
		/// </summary>
		[DataMember]
		[MaxTextLength(25)]
		internal string CodartMg66 {
			get  {
				return _codartMg66;
			}
			private set  {
				if (!Object.Equals(value, _codartMg66)) {
					OnPropertyChanging("CodartMg66");
					_codartMg66 = value;
					OnPropertyChanged("CodartMg66");
				}
			}
		}

		/// <summary>
		/// This and the next two depot codes are plain public columns with no relation property, so
		/// nothing here checks that they match an existing depot.
		/// </summary>
		[DataMember]
		[MaxTextLength(2)]
		public string CoddepcolMg58 {
			get  {
				return _coddepcolMg58;
			}
			set  {
				if (!Object.Equals(value, _coddepcolMg58)) {
					OnPropertyChanging("CoddepcolMg58");
					_coddepcolMg58 = value;
					OnPropertyChanged("CoddepcolMg58");
				}
			}
		}

		[DataMember]
		[MaxTextLength(2)]
		public string CoddepdistMg58 {
			get  {
				return _coddepdistMg58;
			}
			set  {
				if (!Object.Equals(value, _coddepdistMg58)) {
					OnPropertyChanging("CoddepdistMg58");
					_coddepdistMg58 = value;
					OnPropertyChanged("CoddepdistMg58");
				}
			}
		}

		[DataMember]
		[MaxTextLength(2)]
		public string CoddepMg58 {
			get  {
				return _coddepMg58;
			}
			set  {
				if (!Object.Equals(value, _coddepMg58)) {
					OnPropertyChanging("CoddepMg58");
					_coddepMg58 = value;
					OnPropertyChanged("CoddepMg58");
				}
			}
		}
		#endregion

		#region External entities Properties and Fields

		private SolraDex.Alyante.CO_TabelleModulo.CodIvaCO _codIvaCO;

		[DataMember]
		[ExternalRelation]
		public SolraDex.Alyante.CO_TabelleModulo.CodIvaCO CodIvaCO {
			get  {
				return _codIvaCO;
			}
			set  {
				if (!Object.Equals(value, _codIvaCO)) {
					OnPropertyChanging("CodIvaCO");
					_codIvaCO = value;
					if (value != null) {
						AlivaCg28 = (string) ((BaseEntity) CodIvaCO).GetPropertyValue("CodiceIva");
					}
					else {
						AlivaCg28 = null;
					}
					OnPropertyChanged("CodIvaCO");
				}
			}
		}
		#endregion

		#region External entities Properties and Fields

		private SolraDex.Alyante.CO_TabelleModulo.CodIvaCO _codIvaCOEff;

		[DataMember]
		[ExternalRelation]
		public SolraDex.Alyante.CO_TabelleModulo.CodIvaCO CodIvaCOEff {
			get  {
				return _codIvaCOEff;
			}
			set  {
				if (!Object.Equals(value, _codIvaCOEff)) {
					OnPropertyChanging("CodIvaCOEff");
					_codIvaCOEff = value;
					if (value != null) {
						AlivaeffCg28 = (string) ((BaseEntity) CodIvaCOEff).GetPropertyValue("CodiceIva");
					}
					else {
						AlivaeffCg28 = null;
					}
					OnPropertyChanged("CodIvaCOEff");
				}
			}
		}
		#endregion

		#region External entities Properties and Fields

		private EsclusioneSpesaMG _esclusioneSpesaMG;

		[DataMember]
		[ExternalRelation]
		public EsclusioneSpesaMG EsclusioneSpesaMG {
			get  {
				return _esclusioneSpesaMG;
			}
			set  {
				if (!Object.Equals(value, _esclusioneSpesaMG)) {
					OnPropertyChanging("EsclusioneSpesaMG");
					_esclusioneSpesaMG = value;

					if (value != null) {
						Codescl1Mg82 = (string) ((BaseEntity) EsclusioneSpesaMG).GetPropertyValue("Codice");
					}
					else {
						Codescl1Mg82 = null;
					}
					OnPropertyChanged("EsclusioneSpesaMG");
				}
			}
		}

		[DataMember]
		[MaxTextLength(2)]
		internal string Codescl1Mg82 {
			get  {
				return _codescl1Mg82;
			}
			private set  {
				if (!Object.Equals(value, _codescl1Mg82)) {
					OnPropertyChanging("Codescl1Mg82");
					_codescl1Mg82 = value;
					OnPropertyChanged("Codescl1Mg82");
				}
			}
		}
		#endregion

		#region External entities Properties and Fields

		private EsclusioneSpesaMG _esclusioneSpesaMG2;

		[DataMember]
		[ExternalRelation]
		public EsclusioneSpesaMG EsclusioneSpesaMG2 {
			get  {
				return _esclusioneSpesaMG2;
			}
			set  {
				if (!Object.Equals(value, _esclusioneSpesaMG2)) {
					OnPropertyChanging("EsclusioneSpesaMG2");
					_esclusioneSpesaMG2 = value;

					if (value != null) {
						Codescl2Mg82 = (string) ((BaseEntity) EsclusioneSpesaMG2).GetPropertyValue("Codice");
					}
					else {
						Codescl2Mg82 = null;
					}
					OnPropertyChanged("EsclusioneSpesaMG2");
				}
			}
		}

		[DataMember]
		[MaxTextLength(2)]
		internal string Codescl2Mg82 {
			get  {
				return _codescl2Mg82;
			}
			private set  {
				if (!Object.Equals(value, _codescl2Mg82)) {
					OnPropertyChanging("Codescl2Mg82");
					_codescl2Mg82 = value;
					OnPropertyChanged("Codescl2Mg82");
				}
			}
		}
		#endregion

		#region External entities Properties and Fields

		private EsclusioneSpesaMG _esclusioneSpesaMG3;

		[DataMember]
		[ExternalRelation]
		public EsclusioneSpesaMG EsclusioneSpesaMG3 {
			get  {
				return _esclusioneSpesaMG3;
			}
			set  {
				if (!Object.Equals(value, _esclusioneSpesaMG3)) {
					OnPropertyChanging("EsclusioneSpesaMG3");
					_esclusioneSpesaMG3 = value;

					if (value != null) {
						Codescl3Mg82 = (string) ((BaseEntity) EsclusioneSpesaMG3).GetPropertyValue("Codice");
					}
					else {
						Codescl3Mg82 = null;
					}
					OnPropertyChanged("EsclusioneSpesaMG3");
				}
			}
		}

		[DataMember]
		[MaxTextLength(2)]
		internal string Codescl3Mg82 {
			get  {
				return _codescl3Mg82;
			}
			private set  {
				if (!Object.Equals(value, _codescl3Mg82)) {
					OnPropertyChanging("Codescl3Mg82");
					_codescl3Mg82 = value;
					OnPropertyChanged("Codescl3Mg82");
				}
			}
		}
		#endregion

		#region External entities Properties and Fields

		private EsclusioneSpesaMG _esclusioneSpesaMG4;

		[DataMember]
		[ExternalRelation]
		public EsclusioneSpesaMG EsclusioneSpesaMG4 {
			get  {
				return _esclusioneSpesaMG4;
			}
			set  {
				if (!Object.Equals(value, _esclusioneSpesaMG4)) {
					OnPropertyChanging("EsclusioneSpesaMG4");
					_esclusioneSpesaMG4 = value;

					if (value != null) {
						Codescl4Mg82 = (string) ((BaseEntity) EsclusioneSpesaMG4).GetPropertyValue("Codice");
					}
					else {
						Codescl4Mg82 = null;
					}
					OnPropertyChanged("EsclusioneSpesaMG4");
				}
			}
		}

		[DataMember]
		[MaxTextLength(2)]
		internal string Codescl4Mg82 {
			get  {
				return _codescl4Mg82;
			}
			private set  {
				if (!Object.Equals(value, _codescl4Mg82)) {
					OnPropertyChanging("Codescl4Mg82");
					_codescl4Mg82 = value;
					OnPropertyChanged("Codescl4Mg82");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(5, 0)]
		public decimal? CodfasePd12 {
			get  {
				return _codfasePd12;
			}
			set  {
				if (!Object.Equals(value, _codfasePd12)) {
					OnPropertyChanging("CodfasePd12");
					_codfasePd12 = value;
					OnPropertyChanged("CodfasePd12");
				}
			}
		}

		[DataMember]
		[MaxTextLength(10)]
		public string CodgrucampMg94 {
			get  {
				return _codgrucampMg94;
			}
			set  {
				if (!Object.Equals(value, _codgrucampMg94)) {
					OnPropertyChanging("CodgrucampMg94");
					_codgrucampMg94 = value;
					OnPropertyChanged("CodgrucampMg94");
				}
			}
		}

		[DataMember]
		[MaxTextLength(6)]
		public string CodpagCg62 {
			get  {
				return _codpagCg62;
			}
			set  {
				if (!Object.Equals(value, _codpagCg62)) {
					OnPropertyChanging("CodpagCg62");
					_codpagCg62 = value;
					OnPropertyChanged("CodpagCg62");
				}
			}
		}

		[DataMember]
		[MaxTextLength(10)]
		public string CodschedaMg42 {
			get  {
				return _codschedaMg42;
			}
			set  {
				if (!Object.Equals(value, _codschedaMg42)) {
					OnPropertyChanging("CodschedaMg42");
					_codschedaMg42 = value;
					OnPropertyChanged("CodschedaMg42");
				}
			}
		}

		/// <summary>
		/// Non-nullable and Mandatory. A new row starts at 0 until a value is assigned, because no
		/// relation or constructor code here sets it.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(5, 0)]
		public decimal CodsedeCg31 {
			get  {
				return _codsedeCg31;
			}
			set  {
				if (!Object.Equals(value, _codsedeCg31)) {
					OnPropertyChanging("CodsedeCg31");
					_codsedeCg31 = value;
					OnPropertyChanged("CodsedeCg31");
				}
			}
		}
		#endregion

		#region External entities Properties and Fields

		private SpesaVariaMG _spesaVariaMG;

		[DataMember]
		[ExternalRelation]
		public SpesaVariaMG SpesaVariaMG {
			get  {
				return _spesaVariaMG;
			}
			set  {
				if (!Object.Equals(value, _spesaVariaMG)) {
					OnPropertyChanging("SpesaVariaMG");
					_spesaVariaMG = value;

					if (value != null) {
						CodspesaMg04 = (string) ((BaseEntity) SpesaVariaMG).GetPropertyValue("Codice");
					}
					else {
						CodspesaMg04 = null;
					}
					OnPropertyChanged("SpesaVariaMG");
				}
			}
		}

		[DataMember]
		[MaxTextLength(3)]
		internal string CodspesaMg04 {
			get  {
				return _codspesaMg04;
			}
			private set  {
				if (!Object.Equals(value, _codspesaMg04)) {
					OnPropertyChanging("CodspesaMg04");
					_codspesaMg04 = value;
					OnPropertyChanged("CodspesaMg04");
				}
			}
		}
		#endregion

		#region External entities Properties and Fields

		private TestoFissoMG _testoFissoMG;

		[DataMember]
		[ExternalRelation]
		public TestoFissoMG TestoFissoMG {
			get  {
				return _testoFissoMG;
			}
			set  {
				if (!Object.Equals(value, _testoFissoMG)) {
					OnPropertyChanging("TestoFissoMG");
					_testoFissoMG = value;

					if (value != null) {
						CodtestofixMg62 = (string) ((BaseEntity) TestoFissoMG).GetPropertyValue("Codice");
					}
					else {
						CodtestofixMg62 = null;
					}
					OnPropertyChanged("TestoFissoMG");
				}
			}
		}

		[DataMember]
		[MaxTextLength(3)]
		internal string CodtestofixMg62 {
			get  {
				return _codtestofixMg62;
			}
			private set  {
				if (!Object.Equals(value, _codtestofixMg62)) {
					OnPropertyChanging("CodtestofixMg62");
					_codtestofixMg62 = value;
					OnPropertyChanged("CodtestofixMg62");
				}
			}
		}
		#endregion

		#region Entity Properties

		[DataMember]
		[Mandatory]
		[WellFormedNumber(10, 3)]
		public decimal Colli {
			get  {
				return _colli;
			}
			set  {
				if (!Object.Equals(value, _colli)) {
					OnPropertyChanging("Colli");
					_colli = value;
					OnPropertyChanged("Colli");
				}
			}
		}

		/// <summary>
		/// Costotot and its nullable companion CostototVal are set independently. Nothing in this
		/// class computes one from the other, and the same holds for Impnetscp, Importo and
		/// Importoiva and their *Val fields.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(17, 6)]
		public decimal Costotot {
			get  {
				return _costotot;
			}
			set  {
				if (!Object.Equals(value, _costotot)) {
					OnPropertyChanging("Costotot");
					_costotot = value;
					OnPropertyChanged("Costotot");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(17, 6)]
		public decimal? CostototVal {
			get  {
				return _costototVal;
			}
			set  {
				if (!Object.Equals(value, _costototVal)) {
					OnPropertyChanging("CostototVal");
					_costototVal = value;
					OnPropertyChanged("CostototVal");
				}
			}
		}

		[DataMember]
		[MaxTextLength(10)]
		public string CpmerceCg24 {
			get  {
				return _cpmerceCg24;
			}
			set  {
				if (!Object.Equals(value, _cpmerceCg24)) {
					OnPropertyChanging("CpmerceCg24");
					_cpmerceCg24 = value;
					OnPropertyChanged("CpmerceCg24");
				}
			}
		}

		[DataMember]
		[MaxTextLength(15)]
		public string Cup {
			get  {
				return _cup;
			}
			set  {
				if (!Object.Equals(value, _cup)) {
					OnPropertyChanging("Cup");
					_cup = value;
					OnPropertyChanged("Cup");
				}
			}
		}

		/// <summary>
		/// Descart and Descartl are plain strings; assigning the same text again raises no events
		/// because the comparison is ordinal.
		/// </summary>
		[DataMember]
		[MaxTextLength(1600)]
		public string Descart {
			get  {
				return _descart;
			}
			set  {
				if (!Object.Equals(value, _descart)) {
					OnPropertyChanging("Descart");
					_descart = value;
					OnPropertyChanged("Descart");
				}
			}
		}

		[DataMember]
		[MaxTextLength(1600)]
		public string Descartl {
			get  {
				return _descartl;
			}
			set  {
				if (!Object.Equals(value, _descartl)) {
					OnPropertyChanging("Descartl");
					_descartl = value;
					OnPropertyChanged("Descartl");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(5, 0)]
		[Mandatory]
		internal decimal Ditta {
			get  {
				// While a DocumentoTestataMG parent is attached, the value comes from the parent's
				// "Ditta" on every read, so a change on the parent shows up here at once. Without
				// a parent the local field is returned.
				if (this.Parent != null) {
					decimal val = (decimal)this.Parent.GetPropertyValue("Ditta");
					return (decimal)this.Parent.GetPropertyValue("Ditta");
				}
				return _ditta;
			}
			private set  {
				// A notified change happens only when the value differs and there is no parent. In
				// that case the key is kept in step too. With a parent attached, the else branch
				// runs instead.
				if (!Object.Equals(value, _ditta) && this.Parent == null) {
					OnPropertyChanging("Ditta");
					_ditta = value;
					// Pushing into CurrentKey re-enters this setter through the key's Ditta
					// setter. Trace with no parent, stored 0, new value 5: the field becomes 5,
					// the key sets its own field to 5 and calls Ditta = 5 again, and the values
					// are now equal, so the else branch just stores 5 and the recursion ends.
					this.CurrentKey.Ditta = value;
					OnPropertyChanged("Ditta");
				}
				else {
					// Reached when the value is unchanged or a parent is attached. The field is
					// updated with no events and no key update. While attached the getter ignores
					// this field, so the stored value matters only after the parent is removed.
					_ditta = value;
				}
			}
		}

		/// <summary>
		/// Besides direct assignment, the StatoAttualeCO setter overwrites this with the state's
		/// Guid. The IWithStatoAttuale.Guid member returns it.
		/// </summary>
		[DataMember]
		[Mandatory]
		public Guid Do30Guid {
			get  {
				return _do30Guid;
			}
			set  {
				if (!Object.Equals(value, _do30Guid)) {
					OnPropertyChanging("Do30Guid");
					_do30Guid = value;
					OnPropertyChanged("Do30Guid");
				}
			}
		}

		[DataMember]
		[MaxTextLength(1672)]
		public string Estdescart {
			get  {
				return _estdescart;
			}
			set  {
				if (!Object.Equals(value, _estdescart)) {
					OnPropertyChanging("Estdescart");
					_estdescart = value;
					OnPropertyChanged("Estdescart");
				}
			}
		}

		[DataMember]
		[MaxTextLength(1672)]
		public string Estdescartl {
			get  {
				return _estdescartl;
			}
			set  {
				if (!Object.Equals(value, _estdescartl)) {
					OnPropertyChanging("Estdescartl");
					_estdescartl = value;
					OnPropertyChanged("Estdescartl");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(9, 5)]
		public decimal? Fatconv {
			get  {
				return _fatconv;
			}
			set  {
				if (!Object.Equals(value, _fatconv)) {
					OnPropertyChanging("Fatconv");
					_fatconv = value;
					OnPropertyChanged("Fatconv");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(9, 5)]
		public decimal? Fatconvcf {
			get  {
				return _fatconvcf;
			}
			set  {
				if (!Object.Equals(value, _fatconvcf)) {
					OnPropertyChanging("Fatconvcf");
					_fatconvcf = value;
					OnPropertyChanged("Fatconvcf");
				}
			}
		}

		/// <summary>
		/// The Flg* integer columns use the same change-only setter. No code in this class limits
		/// their value; range checks, if any, come from the attributes through the validation
		/// framework.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public int FlgAgggrupf {
			get  {
				return _flgAgggrupf;
			}
			set  {
				if (!Object.Equals(value, _flgAgggrupf)) {
					OnPropertyChanging("FlgAgggrupf");
					_flgAgggrupf = value;
					OnPropertyChanged("FlgAgggrupf");
				}
			}
		}

		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public int FlgAggmagaz {
			get  {
				return _flgAggmagaz;
			}
			set  {
				if (!Object.Equals(value, _flgAggmagaz)) {
					OnPropertyChanging("FlgAggmagaz");
					_flgAggmagaz = value;
					OnPropertyChanged("FlgAggmagaz");
				}
			}
		}

		/// <summary>
		/// This Flg column is typed decimal, not int like most of its siblings, so callers assign
		/// decimal values. FlgNocamb is the other decimal one.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public decimal FlgAlivaeffvar {
			get  {
				return _flgAlivaeffvar;
			}
			set  {
				if (!Object.Equals(value, _flgAlivaeffvar)) {
					OnPropertyChanging("FlgAlivaeffvar");
					_flgAlivaeffvar = value;
					OnPropertyChanged("FlgAlivaeffvar");
				}
			}
		}

		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public int FlgCaricpf {
			get  {
				return _flgCaricpf;
			}
			set  {
				if (!Object.Equals(value, _flgCaricpf)) {
					OnPropertyChanging("FlgCaricpf");
					_flgCaricpf = value;
					OnPropertyChanged("FlgCaricpf");
				}
			}
		}

		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public int FlgContribinteg {
			get  {
				return _flgContribinteg;
			}
			set  {
				if (!Object.Equals(value, _flgContribinteg)) {
					OnPropertyChanging("FlgContribinteg");
					_flgContribinteg = value;
					OnPropertyChanged("FlgContribinteg");
				}
			}
		}

		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public int FlgContribprev {
			get  {
				return _flgContribprev;
			}
			set  {
				if (!Object.Equals(value, _flgContribprev)) {
					OnPropertyChanging("FlgContribprev");
					_flgContribprev = value;
					OnPropertyChanged("FlgContribprev");
				}
			}
		}

		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public int FlgDastgior {
			get  {
				return _flgDastgior;
			}
			set  {
				if (!Object.Equals(value, _flgDastgior)) {
					OnPropertyChanging("FlgDastgior");
					_flgDastgior = value;
					OnPropertyChanged("FlgDastgior");
				}
			}
		}

		/// <summary>
		/// Nullable, unlike most Flg* columns, so a row can leave it unset. FlgIvaverde is the
		/// other nullable int flag.
		/// </summary>
		[DataMember]
		[WellFormedNumber(1, 0)]
		public int? FlgEsclasspart {
			get  {
				return _flgEsclasspart;
			}
			set  {
				if (!Object.Equals(value, _flgEsclasspart)) {
					OnPropertyChanging("FlgEsclasspart");
					_flgEsclasspart = value;
					OnPropertyChanged("FlgEsclasspart");
				}
			}
		}

		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public int FlgEsclscpiede {
			get  {
				return _flgEsclscpiede;
			}
			set  {
				if (!Object.Equals(value, _flgEsclscpiede)) {
					OnPropertyChanging("FlgEsclscpiede");
					_flgEsclscpiede = value;
					OnPropertyChanged("FlgEsclscpiede");
				}
			}
		}

		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public int FlgEsclspese {
			get  {
				return _flgEsclspese;
			}
			set  {
				if (!Object.Equals(value, _flgEsclspese)) {
					OnPropertyChanging("FlgEsclspese");
					_flgEsclspese = value;
					OnPropertyChanged("FlgEsclspese");
				}
			}
		}

		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public int FlgEsclstamp {
			get  {
				return _flgEsclstamp;
			}
			set  {
				if (!Object.Equals(value, _flgEsclstamp)) {
					OnPropertyChanging("FlgEsclstamp");
					_flgEsclstamp = value;
					OnPropertyChanged("FlgEsclstamp");
				}
			}
		}

		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public int FlgEspldist {
			get  {
				return _flgEspldist;
			}
			set  {
				if (!Object.Equals(value, _flgEspldist)) {
					OnPropertyChanging("FlgEspldist");
					_flgEspldist = value;
					OnPropertyChanged("FlgEspldist");
				}
			}
		}

		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public int FlgEst {
			get  {
				return _flgEst;
			}
			set  {
				if (!Object.Equals(value, _flgEst)) {
					OnPropertyChanging("FlgEst");
					_flgEst = value;
					OnPropertyChanged("FlgEst");
				}
			}
		}

		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public int FlgEvasval {
			get  {
				return _flgEvasval;
			}
			set  {
				if (!Object.Equals(value, _flgEvasval)) {
					OnPropertyChanging("FlgEvasval");
					_flgEvasval = value;
					OnPropertyChanged("FlgEvasval");
				}
			}
		}

		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public int FlgIvaagincl {
			get  {
				return _flgIvaagincl;
			}
			set  {
				if (!Object.Equals(value, _flgIvaagincl)) {
					OnPropertyChanging("FlgIvaagincl");
					_flgIvaagincl = value;
					OnPropertyChanged("FlgIvaagincl");
				}
			}
		}

		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public int FlgIvacomp {
			get  {
				return _flgIvacomp;
			}
			set  {
				if (!Object.Equals(value, _flgIvacomp)) {
					OnPropertyChanging("FlgIvacomp");
					_flgIvacomp = value;
					OnPropertyChanged("FlgIvacomp");
				}
			}
		}

		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public int FlgIvandincl {
			get  {
				return _flgIvandincl;
			}
			set  {
				if (!Object.Equals(value, _flgIvandincl)) {
					OnPropertyChanging("FlgIvandincl");
					_flgIvandincl = value;
					OnPropertyChanged("FlgIvandincl");
				}
			}
		}

		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public int FlgIvaprincl {
			get  {
				return _flgIvaprincl;
			}
			set  {
				if (!Object.Equals(value, _flgIvaprincl)) {
					OnPropertyChanging("FlgIvaprincl");
					_flgIvaprincl = value;
					OnPropertyChanged("FlgIvaprincl");
				}
			}
		}

		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public int FlgIvarid {
			get  {
				return _flgIvarid;
			}
			set  {
				if (!Object.Equals(value, _flgIvarid)) {
					OnPropertyChanging("FlgIvarid");
					_flgIvarid = value;
					OnPropertyChanged("FlgIvarid");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(1, 0)]
		public int? FlgIvaverde {
			get  {
				return _flgIvaverde;
			}
			set  {
				if (!Object.Equals(value, _flgIvaverde)) {
					OnPropertyChanging("FlgIvaverde");
					_flgIvaverde = value;
					OnPropertyChanged("FlgIvaverde");
				}
			}
		}

		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public int FlgMovimacc {
			get  {
				return _flgMovimacc;
			}
			set  {
				if (!Object.Equals(value, _flgMovimacc)) {
					OnPropertyChanging("FlgMovimacc");
					_flgMovimacc = value;
					OnPropertyChanged("FlgMovimacc");
				}
			}
		}

		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public int FlgMovimdesc {
			get  {
				return _flgMovimdesc;
			}
			set  {
				if (!Object.Equals(value, _flgMovimdesc)) {
					OnPropertyChanging("FlgMovimdesc");
					_flgMovimdesc = value;
					OnPropertyChanged("FlgMovimdesc");
				}
			}
		}

		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public int FlgMovimimp {
			get  {
				return _flgMovimimp;
			}
			set  {
				if (!Object.Equals(value, _flgMovimimp)) {
					OnPropertyChanging("FlgMovimimp");
					_flgMovimimp = value;
					OnPropertyChanged("FlgMovimimp");
				}
			}
		}

		/// <summary>
		/// Decimal-typed flag. Equality ignores scale, so assigning 1.0 over a stored 1 raises no
		/// events.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public decimal FlgNocamb {
			get  {
				return _flgNocamb;
			}
			set  {
				if (!Object.Equals(value, _flgNocamb)) {
					OnPropertyChanging("FlgNocamb");
					_flgNocamb = value;
					OnPropertyChanged("FlgNocamb");
				}
			}
		}

		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public int FlgNoprov {
			get  {
				return _flgNoprov;
			}
			set  {
				if (!Object.Equals(value, _flgNoprov)) {
					OnPropertyChanging("FlgNoprov");
					_flgNoprov = value;
					OnPropertyChanged("FlgNoprov");
				}
			}
		}

		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public int FlgOramin {
			get  {
				return _flgOramin;
			}
			set  {
				if (!Object.Equals(value, _flgOramin)) {
					OnPropertyChanging("FlgOramin");
					_flgOramin = value;
					OnPropertyChanged("FlgOramin");
				}
			}
		}

		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public int FlgPers {
			get  {
				return _flgPers;
			}
			set  {
				if (!Object.Equals(value, _flgPers)) {
					OnPropertyChanging("FlgPers");
					_flgPers = value;
					OnPropertyChanged("FlgPers");
				}
			}
		}

		[DataMember]
		[Flag]
		public bool? FlgPriceDiscForce {
			internal get  {
				return _flgPriceDiscForce;
			}
			set  {
				if (!Object.Equals(value, _flgPriceDiscForce)) {
					OnPropertyChanging("FlgPriceDiscForce");
					_flgPriceDiscForce = value;
					OnPropertyChanged("FlgPriceDiscForce");
				}
			}
		}

		[DataMember]
		[Flag]
		[Mandatory]
		public bool FlgPrscvar {
			get  {
				return _flgPrscvar;
			}
			set  {
				if (!Object.Equals(value, _flgPrscvar)) {
					OnPropertyChanging("FlgPrscvar");
					_flgPrscvar = value;
					OnPropertyChanged("FlgPrscvar");
				}
			}
		}

		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public int FlgQtacontr {
			get  {
				return _flgQtacontr;
			}
			set  {
				if (!Object.Equals(value, _flgQtacontr)) {
					OnPropertyChanging("FlgQtacontr");
					_flgQtacontr = value;
					OnPropertyChanged("FlgQtacontr");
				}
			}
		}

		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public int FlgRitacc {
			get  {
				return _flgRitacc;
			}
			set  {
				if (!Object.Equals(value, _flgRitacc)) {
					OnPropertyChanging("FlgRitacc");
					_flgRitacc = value;
					OnPropertyChanged("FlgRitacc");
				}
			}
		}

		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public int FlgRitenas {
			get  {
				return _flgRitenas;
			}
			set  {
				if (!Object.Equals(value, _flgRitenas)) {
					OnPropertyChanging("FlgRitenas");
					_flgRitenas = value;
					OnPropertyChanged("FlgRitenas");
				}
			}
		}

		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public int FlgSpdefile {
			get  {
				return _flgSpdefile;
			}
			set  {
				if (!Object.Equals(value, _flgSpdefile)) {
					OnPropertyChanging("FlgSpdefile");
					_flgSpdefile = value;
					OnPropertyChanged("FlgSpdefile");
				}
			}
		}

		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public int FlgStamgior {
			get  {
				return _flgStamgior;
			}
			set  {
				if (!Object.Equals(value, _flgStamgior)) {
					OnPropertyChanging("FlgStamgior");
					_flgStamgior = value;
					OnPropertyChanged("FlgStamgior");
				}
			}
		}

		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public int FlgStampdist {
			get  {
				return _flgStampdist;
			}
			set  {
				if (!Object.Equals(value, _flgStampdist)) {
					OnPropertyChanging("FlgStampdist");
					_flgStampdist = value;
					OnPropertyChanged("FlgStampdist");
				}
			}
		}

		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public int FlgStetic {
			get  {
				return _flgStetic;
			}
			set  {
				if (!Object.Equals(value, _flgStetic)) {
					OnPropertyChanging("FlgStetic");
					_flgStetic = value;
					OnPropertyChanged("FlgStetic");
				}
			}
		}

		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public int FlgStpart {
			get  {
				return _flgStpart;
			}
			set  {
				if (!Object.Equals(value, _flgStpart)) {
					OnPropertyChanging("FlgStpart");
					_flgStpart = value;
					OnPropertyChanged("FlgStpart");
				}
			}
		}

		/// <summary>
		/// Nullable int identifier. Unlike most other Id* columns here, which are nullable
		/// decimals, it is typed int.
		/// </summary>
		[DataMember]
		[WellFormedNumber(10, 0)]
		public int? IdCo1a {
			get  {
				return _idCo1a;
			}
			set  {
				if (!Object.Equals(value, _idCo1a)) {
					OnPropertyChanging("IdCo1a");
					_idCo1a = value;
					OnPropertyChanged("IdCo1a");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(10, 0)]
		public decimal? IdconfbaseCm12 {
			get  {
				return _idconfbaseCm12;
			}
			set  {
				if (!Object.Equals(value, _idconfbaseCm12)) {
					OnPropertyChanging("IdconfbaseCm12");
					_idconfbaseCm12 = value;
					OnPropertyChanged("IdconfbaseCm12");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(18, 0)]
		public decimal? IddisbaPd95 {
			get  {
				return _iddisbaPd95;
			}
			set  {
				if (!Object.Equals(value, _iddisbaPd95)) {
					OnPropertyChanging("IddisbaPd95");
					_iddisbaPd95 = value;
					OnPropertyChanged("IddisbaPd95");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(12, 0)]
		public decimal? IdmediaCg99 {
			get  {
				return _idmediaCg99;
			}
			set  {
				if (!Object.Equals(value, _idmediaCg99)) {
					OnPropertyChanging("IdmediaCg99");
					_idmediaCg99 = value;
					OnPropertyChanged("IdmediaCg99");
				}
			}
		}

		/// <summary>
		/// Impnetscp is Mandatory and non-nullable, while ImpnetscpVal is optional. A row can carry
		/// the first without the second.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(15, 2)]
		public decimal Impnetscp {
			get  {
				return _impnetscp;
			}
			set  {
				if (!Object.Equals(value, _impnetscp)) {
					OnPropertyChanging("Impnetscp");
					_impnetscp = value;
					OnPropertyChanged("Impnetscp");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(15, 2)]
		public decimal? ImpnetscpVal {
			get  {
				return _impnetscpVal;
			}
			set  {
				if (!Object.Equals(value, _impnetscpVal)) {
					OnPropertyChanging("ImpnetscpVal");
					_impnetscpVal = value;
					OnPropertyChanged("ImpnetscpVal");
				}
			}
		}

		[DataMember]
		[Mandatory]
		[WellFormedNumber(15, 2)]
		public decimal Importo {
			get  {
				return _importo;
			}
			set  {
				if (!Object.Equals(value, _importo)) {
					OnPropertyChanging("Importo");
					_importo = value;
					OnPropertyChanged("Importo");
				}
			}
		}

		[DataMember]
		[Mandatory]
		[WellFormedNumber(15, 2)]
		public decimal Importoiva {
			get  {
				return _importoiva;
			}
			set  {
				if (!Object.Equals(value, _importoiva)) {
					OnPropertyChanging("Importoiva");
					_importoiva = value;
					OnPropertyChanged("Importoiva");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(15, 2)]
		public decimal? ImportoivaVal {
			get  {
				return _importoivaVal;
			}
			set  {
				if (!Object.Equals(value, _importoivaVal)) {
					OnPropertyChanging("ImportoivaVal");
					_importoivaVal = value;
					OnPropertyChanged("ImportoivaVal");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(15, 2)]
		public decimal? ImportoVal {
			get  {
				return _importoVal;
			}
			set  {
				if (!Object.Equals(value, _importoVal)) {
					OnPropertyChanging("ImportoVal");
					_importoVal = value;
					OnPropertyChanged("ImportoVal");
				}
			}
		}

		/// <summary>
		/// The Ind* columns typed byte hold 0 to 255. Assigning an int literal above that range is
		/// a compile error, and assigning an int variable needs an explicit cast.
		/// </summary>
		[DataMember]
		[Mandatory]
		public byte Indaliqtipo {
			get  {
				return _indaliqtipo;
			}
			set  {
				if (!Object.Equals(value, _indaliqtipo)) {
					OnPropertyChanging("Indaliqtipo");
					_indaliqtipo = value;
					OnPropertyChanged("Indaliqtipo");
				}
			}
		}

		[DataMember]
		[Mandatory]
		public byte Indcalcpre1 {
			get  {
				return _indcalcpre1;
			}
			set  {
				if (!Object.Equals(value, _indcalcpre1)) {
					OnPropertyChanging("Indcalcpre1");
					_indcalcpre1 = value;
					OnPropertyChanged("Indcalcpre1");
				}
			}
		}

		[DataMember]
		[Mandatory]
		public byte Indcalcpre2 {
			get  {
				return _indcalcpre2;
			}
			set  {
				if (!Object.Equals(value, _indcalcpre2)) {
					OnPropertyChanging("Indcalcpre2");
					_indcalcpre2 = value;
					OnPropertyChanged("Indcalcpre2");
				}
			}
		}

		[DataMember]
		[Mandatory]
		public byte Indcalcprecf {
			get  {
				return _indcalcprecf;
			}
			set  {
				if (!Object.Equals(value, _indcalcprecf)) {
					OnPropertyChanging("Indcalcprecf");
					_indcalcprecf = value;
					OnPropertyChanged("Indcalcprecf");
				}
			}
		}

		[DataMember]
		[Mandatory]
		public byte Indcalcqta1 {
			get  {
				return _indcalcqta1;
			}
			set  {
				if (!Object.Equals(value, _indcalcqta1)) {
					OnPropertyChanging("Indcalcqta1");
					_indcalcqta1 = value;
					OnPropertyChanged("Indcalcqta1");
				}
			}
		}

		[DataMember]
		[Mandatory]
		public byte Indcalcqta2 {
			get  {
				return _indcalcqta2;
			}
			set  {
				if (!Object.Equals(value, _indcalcqta2)) {
					OnPropertyChanging("Indcalcqta2");
					_indcalcqta2 = value;
					OnPropertyChanged("Indcalcqta2");
				}
			}
		}

		[DataMember]
		[Mandatory]
		public byte Indcalcqtacf {
			get  {
				return _indcalcqtacf;
			}
			set  {
				if (!Object.Equals(value, _indcalcqtacf)) {
					OnPropertyChanging("Indcalcqtacf");
					_indcalcqtacf = value;
					OnPropertyChanged("Indcalcqtacf");
				}
			}
		}

		[DataMember]
		[Mandatory]
		public byte Indcosvend {
			get  {
				return _indcosvend;
			}
			set  {
				if (!Object.Equals(value, _indcosvend)) {
					OnPropertyChanging("Indcosvend");
					_indcosvend = value;
					OnPropertyChanged("Indcosvend");
				}
			}
		}

		/// <summary>
		/// Typed decimal, unlike most Ind* columns, which are bytes. Indorigfabb is the same.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal Inddbcong {
			get  {
				return _inddbcong;
			}
			set  {
				if (!Object.Equals(value, _inddbcong)) {
					OnPropertyChanging("Inddbcong");
					_inddbcong = value;
					OnPropertyChanged("Inddbcong");
				}
			}
		}

		[DataMember]
		public byte? Indinizfine {
			get  {
				return _indinizfine;
			}
			set  {
				if (!Object.Equals(value, _indinizfine)) {
					OnPropertyChanging("Indinizfine");
					_indinizfine = value;
					OnPropertyChanged("Indinizfine");
				}
			}
		}

		[DataMember]
		[Mandatory]
		public byte Indlisacqven {
			get  {
				return _indlisacqven;
			}
			set  {
				if (!Object.Equals(value, _indlisacqven)) {
					OnPropertyChanging("Indlisacqven");
					_indlisacqven = value;
					OnPropertyChanged("Indlisacqven");
				}
			}
		}

		[DataMember]
		public byte? Indlisfisso {
			get  {
				return _indlisfisso;
			}
			set  {
				if (!Object.Equals(value, _indlisfisso)) {
					OnPropertyChanging("Indlisfisso");
					_indlisfisso = value;
					OnPropertyChanged("Indlisfisso");
				}
			}
		}

		[DataMember]
		public byte? Indlisprior {
			get  {
				return _indlisprior;
			}
			set  {
				if (!Object.Equals(value, _indlisprior)) {
					OnPropertyChanging("Indlisprior");
					_indlisprior = value;
					OnPropertyChanged("Indlisprior");
				}
			}
		}

		[DataMember]
		[Mandatory]
		public byte Indmaguntot {
			get  {
				return _indmaguntot;
			}
			set  {
				if (!Object.Equals(value, _indmaguntot)) {
					OnPropertyChanging("Indmaguntot");
					_indmaguntot = value;
					OnPropertyChanged("Indmaguntot");
				}
			}
		}

		[DataMember]
		[Mandatory]
		public byte Indmerceart62 {
			get  {
				return _indmerceart62;
			}
			set  {
				if (!Object.Equals(value, _indmerceart62)) {
					OnPropertyChanging("Indmerceart62");
					_indmerceart62 = value;
					OnPropertyChanged("Indmerceart62");
				}
			}
		}

		[DataMember]
		public byte? Indomadestriv {
			get  {
				return _indomadestriv;
			}
			set  {
				if (!Object.Equals(value, _indomadestriv)) {
					OnPropertyChanging("Indomadestriv");
					_indomadestriv = value;
					OnPropertyChanged("Indomadestriv");
				}
			}
		}

		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal Indorigfabb {
			get  {
				return _indorigfabb;
			}
			set  {
				if (!Object.Equals(value, _indorigfabb)) {
					OnPropertyChanging("Indorigfabb");
					_indorigfabb = value;
					OnPropertyChanged("Indorigfabb");
				}
			}
		}

		[DataMember]
		[Mandatory]
		public byte Indprovriga {
			get  {
				return _indprovriga;
			}
			set  {
				if (!Object.Equals(value, _indprovriga)) {
					OnPropertyChanging("Indprovriga");
					_indprovriga = value;
					OnPropertyChanged("Indprovriga");
				}
			}
		}

		[DataMember]
		[Mandatory]
		public byte Indtipodati {
			get  {
				return _indtipodati;
			}
			set  {
				if (!Object.Equals(value, _indtipodati)) {
					OnPropertyChanging("Indtipodati");
					_indtipodati = value;
					OnPropertyChanged("Indtipodati");
				}
			}
		}

		[DataMember]
		public byte? Indtipoespkit {
			get  {
				return _indtipoespkit;
			}
			set  {
				if (!Object.Equals(value, _indtipoespkit)) {
					OnPropertyChanging("Indtipoespkit");
					_indtipoespkit = value;
					OnPropertyChanged("Indtipoespkit");
				}
			}
		}

		[DataMember]
		[RangeOfValues(RangeName="TipoOmaggio")]
		[Mandatory]
		public byte Indtipoomag {
			get  {
				return _indtipoomag;
			}
			set  {
				if (!Object.Equals(value, _indtipoomag)) {
					OnPropertyChanging("Indtipoomag");
					_indtipoomag = value;
					OnPropertyChanged("Indtipoomag");
				}
			}
		}

		[DataMember]
		[Mandatory]
		public byte Indtiporiga {
			get  {
				return _indtiporiga;
			}
			set  {
				if (!Object.Equals(value, _indtiporiga)) {
					OnPropertyChanging("Indtiporiga");
					_indtiporiga = value;
					OnPropertyChanged("Indtiporiga");
				}
			}
		}

		[DataMember]
		public byte? Indtotaliz {
			get  {
				return _indtotaliz;
			}
			set  {
				if (!Object.Equals(value, _indtotaliz)) {
					OnPropertyChanging("Indtotaliz");
					_indtotaliz = value;
					OnPropertyChanged("Indtotaliz");
				}
			}
		}

		[DataMember]
		[Mandatory]
		public byte Indvalorizdiba {
			get  {
				return _indvalorizdiba;
			}
			set  {
				if (!Object.Equals(value, _indvalorizdiba)) {
					OnPropertyChanging("Indvalorizdiba");
					_indvalorizdiba = value;
					OnPropertyChanged("Indvalorizdiba");
				}
			}
		}

		/// <summary>
		/// Ivaag, Ivand and Ivapr are nullable decimals set directly. This class does not derive
		/// them from the amount or tax-code columns.
		/// </summary>
		[DataMember]
		[WellFormedNumber(13, 2)]
		public decimal? Ivaag {
			get  {
				return _ivaag;
			}
			set  {
				if (!Object.Equals(value, _ivaag)) {
					OnPropertyChanging("Ivaag");
					_ivaag = value;
					OnPropertyChanged("Ivaag");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(13, 2)]
		public decimal? Ivand {
			get  {
				return _ivand;
			}
			set  {
				if (!Object.Equals(value, _ivand)) {
					OnPropertyChanging("Ivand");
					_ivand = value;
					OnPropertyChanged("Ivand");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(13, 2)]
		public decimal? Ivapr {
			get  {
				return _ivapr;
			}
			set  {
				if (!Object.Equals(value, _ivapr)) {
					OnPropertyChanging("Ivapr");
					_ivapr = value;
					OnPropertyChanged("Ivapr");
				}
			}
		}

		[DataMember]
		[MaxTextLength(10)]
		public string LineaFa05 {
			get  {
				return _lineaFa05;
			}
			set  {
				if (!Object.Equals(value, _lineaFa05)) {
					OnPropertyChanging("LineaFa05");
					_lineaFa05 = value;
					OnPropertyChanged("LineaFa05");
				}
			}
		}

		/// <summary>
		/// Magimp, Magper1 and Magper2 are independent stored values. No code here applies them to
		/// a price or an amount.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(14, 6)]
		public decimal Magimp {
			get  {
				return _magimp;
			}
			set  {
				if (!Object.Equals(value, _magimp)) {
					OnPropertyChanging("Magimp");
					_magimp = value;
					OnPropertyChanged("Magimp");
				}
			}
		}

		[DataMember]
		[Mandatory]
		[WellFormedNumber(6, 3)]
		public decimal Magper1 {
			get  {
				return _magper1;
			}
			set  {
				if (!Object.Equals(value, _magper1)) {
					OnPropertyChanging("Magper1");
					_magper1 = value;
					OnPropertyChanged("Magper1");
				}
			}
		}

		[DataMember]
		[Mandatory]
		[WellFormedNumber(6, 3)]
		public decimal Magper2 {
			get  {
				return _magper2;
			}
			set  {
				if (!Object.Equals(value, _magper2)) {
					OnPropertyChanging("Magper2");
					_magper2 = value;
					OnPropertyChanged("Magper2");
				}
			}
		}

		[DataMember]
		[Mandatory]
		[WellFormedNumber(15, 2)]
		public decimal Margimplorscp {
			get  {
				return _margimplorscp;
			}
			set  {
				if (!Object.Equals(value, _margimplorscp)) {
					OnPropertyChanging("Margimplorscp");
					_margimplorscp = value;
					OnPropertyChanged("Margimplorscp");
				}
			}
		}

		[DataMember]
		[Mandatory]
		[WellFormedNumber(15, 2)]
		public decimal Margimpnetscp {
			get  {
				return _margimpnetscp;
			}
			set  {
				if (!Object.Equals(value, _margimpnetscp)) {
					OnPropertyChanging("Margimpnetscp");
					_margimpnetscp = value;
					OnPropertyChanged("Margimpnetscp");
				}
			}
		}

		[DataMember]
		[Mandatory]
		[WellFormedNumber(17, 6)]
		public decimal Margmedlorscp {
			get  {
				return _margmedlorscp;
			}
			set  {
				if (!Object.Equals(value, _margmedlorscp)) {
					OnPropertyChanging("Margmedlorscp");
					_margmedlorscp = value;
					OnPropertyChanged("Margmedlorscp");
				}
			}
		}

		[DataMember]
		[Mandatory]
		[WellFormedNumber(17, 6)]
		public decimal Margmednetscp {
			get  {
				return _margmednetscp;
			}
			set  {
				if (!Object.Equals(value, _margmednetscp)) {
					OnPropertyChanging("Margmednetscp");
					_margmednetscp = value;
					OnPropertyChanged("Margmednetscp");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(3, 0)]
		public decimal? Numlisfisso {
			get  {
				return _numlisfisso;
			}
			set  {
				if (!Object.Equals(value, _numlisfisso)) {
					OnPropertyChanging("Numlisfisso");
					_numlisfisso = value;
					OnPropertyChanged("Numlisfisso");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(3, 0)]
		public decimal? Numlistcosvend {
			get  {
				return _numlistcosvend;
			}
			set  {
				if (!Object.Equals(value, _numlistcosvend)) {
					OnPropertyChanging("Numlistcosvend");
					_numlistcosvend = value;
					OnPropertyChanged("Numlistcosvend");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(3, 0)]
		public decimal? Numlistdiba {
			get  {
				return _numlistdiba;
			}
			set  {
				if (!Object.Equals(value, _numlistdiba)) {
					OnPropertyChanging("Numlistdiba");
					_numlistdiba = value;
					OnPropertyChanged("Numlistdiba");
				}
			}
		}

		/// <summary>
		/// The second parent-mirrored key column. It follows the same rules as Ditta: read from the
		/// parent when attached, and notify plus update the key only when detached.
		/// </summary>
		[DataMember]
		[MaxTextLength(12)]
		[Mandatory]
		internal string NumReg {
			get  {
				// With a parent attached, every read returns the parent's "NumReg", so two rows
				// under the same parent always agree on it.
				if (this.Parent != null) {
					string val = (string)this.Parent.GetPropertyValue("NumReg");
					return (string)this.Parent.GetPropertyValue("NumReg");
				}
				return _numReg;
			}
			private set  {
				// Events and the key update happen only when there is no parent and the string
				// differs by ordinal comparison. Assigning the same text again does nothing
				// observable.
				if (!Object.Equals(value, _numReg) && this.Parent == null) {
					OnPropertyChanging("NumReg");
					_numReg = value;
					// Re-enters through DocumentoCorpoMGKey.NumReg, which writes back here. The
					// second pass sees an equal value and stops in the else branch, as traced for
					// Ditta.
					this.CurrentKey.NumReg = value;
					OnPropertyChanged("NumReg");
				}
				else {
					// Silent store used while attached or when the value is unchanged. The getter
					// returns this only after Parent becomes null.
					_numReg = value;
				}
			}
		}

		[DataMember]
		[MaxTextLength(12)]
		public string NumregcolCo99 {
			get  {
				return _numregcolCo99;
			}
			set  {
				if (!Object.Equals(value, _numregcolCo99)) {
					OnPropertyChanging("NumregcolCo99");
					_numregcolCo99 = value;
					OnPropertyChanged("NumregcolCo99");
				}
			}
		}

		/// <summary>
		/// Private setter. Its only writer is the ArticoloMG setter, which copies the article's
		/// "OpzioneMg5e" or clears it.
		/// </summary>
		[DataMember]
		[MaxTextLength(20)]
		internal string OpzioneMg5e {
			get  {
				return _opzioneMg5e;
			}
			private set  {
				if (!Object.Equals(value, _opzioneMg5e)) {
					OnPropertyChanging("OpzioneMg5e");
					_opzioneMg5e = value;
					OnPropertyChanged("OpzioneMg5e");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(12, 5)]
		public decimal? Pesol {
			get  {
				return _pesol;
			}
			set  {
				if (!Object.Equals(value, _pesol)) {
					OnPropertyChanging("Pesol");
					_pesol = value;
					OnPropertyChanged("Pesol");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(12, 5)]
		public decimal? Peson {
			get  {
				return _peson;
			}
			set  {
				if (!Object.Equals(value, _peson)) {
					OnPropertyChanging("Peson");
					_peson = value;
					OnPropertyChanged("Peson");
				}
			}
		}

		/// <summary>
		/// Prezzo1, Prezzo2 and their *iva counterparts are stored independently. No code in this
		/// class computes a tax-inclusive price from a net one.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(17, 6)]
		public decimal Prezzo1 {
			get  {
				return _prezzo1;
			}
			set  {
				if (!Object.Equals(value, _prezzo1)) {
					OnPropertyChanging("Prezzo1");
					_prezzo1 = value;
					OnPropertyChanged("Prezzo1");
				}
			}
		}

		[DataMember]
		[Mandatory]
		[WellFormedNumber(17, 6)]
		public decimal Prezzo1iva {
			get  {
				return _prezzo1iva;
			}
			set  {
				if (!Object.Equals(value, _prezzo1iva)) {
					OnPropertyChanging("Prezzo1iva");
					_prezzo1iva = value;
					OnPropertyChanged("Prezzo1iva");
				}
			}
		}

		[DataMember]
		[Mandatory]
		[WellFormedNumber(17, 6)]
		public decimal Prezzo2 {
			get  {
				return _prezzo2;
			}
			set  {
				if (!Object.Equals(value, _prezzo2)) {
					OnPropertyChanging("Prezzo2");
					_prezzo2 = value;
					OnPropertyChanged("Prezzo2");
				}
			}
		}

		[DataMember]
		[Mandatory]
		[WellFormedNumber(17, 6)]
		public decimal Prezzo2iva {
			get  {
				return _prezzo2iva;
			}
			set  {
				if (!Object.Equals(value, _prezzo2iva)) {
					OnPropertyChanging("Prezzo2iva");
					_prezzo2iva = value;
					OnPropertyChanged("Prezzo2iva");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(17, 6)]
		public decimal? Prezzocf {
			get  {
				return _prezzocf;
			}
			set  {
				if (!Object.Equals(value, _prezzocf)) {
					OnPropertyChanging("Prezzocf");
					_prezzocf = value;
					OnPropertyChanged("Prezzocf");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(17, 6)]
		public decimal? Prezzocfiva {
			get  {
				return _prezzocfiva;
			}
			set  {
				if (!Object.Equals(value, _prezzocfiva)) {
					OnPropertyChanging("Prezzocfiva");
					_prezzocfiva = value;
					OnPropertyChanged("Prezzocfiva");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(12, 5)]
		public decimal? Profondita {
			get  {
				return _profondita;
			}
			set  {
				if (!Object.Equals(value, _profondita)) {
					OnPropertyChanging("Profondita");
					_profondita = value;
					OnPropertyChanged("Profondita");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(6, 0)]
		public decimal? Progconfcomm {
			get  {
				return _progconfcomm;
			}
			set  {
				if (!Object.Equals(value, _progconfcomm)) {
					OnPropertyChanging("Progconfcomm");
					_progconfcomm = value;
					OnPropertyChanged("Progconfcomm");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(6, 0)]
		public decimal? Progpadre {
			get  {
				return _progpadre;
			}
			set  {
				if (!Object.Equals(value, _progpadre)) {
					OnPropertyChanging("Progpadre");
					_progpadre = value;
					OnPropertyChanged("Progpadre");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(6, 0)]
		public decimal? Progpkit {
			get  {
				return _progpkit;
			}
			set  {
				if (!Object.Equals(value, _progpkit)) {
					OnPropertyChanging("Progpkit");
					_progpkit = value;
					OnPropertyChanged("Progpkit");
				}
			}
		}

		/// <summary>
		/// The third key column and the only one owned by the row itself. Unlike Ditta and NumReg,
		/// its setter does not push into CurrentKey; the key reads it back from the row when
		/// EntityOwner is set. Changing it also changes Equals and GetHashCode results.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(6, 0)]
		public decimal ProgrRiga {
			get  {
				return _progrRiga;
			}
			set  {
				if (!Object.Equals(value, _progrRiga)) {
					OnPropertyChanging("ProgrRiga");
					_progrRiga = value;
					OnPropertyChanged("ProgrRiga");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(6, 0)]
		public decimal? Progvisuasta {
			get  {
				return _progvisuasta;
			}
			set  {
				if (!Object.Equals(value, _progvisuasta)) {
					OnPropertyChanging("Progvisuasta");
					_progvisuasta = value;
					OnPropertyChanged("Progvisuasta");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(9, 3)]
		public decimal? Pzconf {
			get  {
				return _pzconf;
			}
			set  {
				if (!Object.Equals(value, _pzconf)) {
					OnPropertyChanging("Pzconf");
					_pzconf = value;
					OnPropertyChanged("Pzconf");
				}
			}
		}

		/// <summary>
		/// Qta1 is required and non-nullable, while Qta2 and Qtacf are optional. No conversion
		/// between them using Fatconv or Fatconvcf happens in this class.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(14, 3)]
		public decimal Qta1 {
			get  {
				return _qta1;
			}
			set  {
				if (!Object.Equals(value, _qta1)) {
					OnPropertyChanging("Qta1");
					_qta1 = value;
					OnPropertyChanged("Qta1");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(14, 3)]
		public decimal? Qta2 {
			get  {
				return _qta2;
			}
			set  {
				if (!Object.Equals(value, _qta2)) {
					OnPropertyChanging("Qta2");
					_qta2 = value;
					OnPropertyChanged("Qta2");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(14, 3)]
		public decimal? Qtacf {
			get  {
				return _qtacf;
			}
			set  {
				if (!Object.Equals(value, _qtacf)) {
					OnPropertyChanging("Qtacf");
					_qtacf = value;
					OnPropertyChanged("Qtacf");
				}
			}
		}

		/// <summary>
		/// Qtalib1 to Qtalib4 are four nullable numeric slots with no logic attached here.
		/// </summary>
		[DataMember]
		[WellFormedNumber(14, 3)]
		public decimal? Qtalib1 {
			get  {
				return _qtalib1;
			}
			set  {
				if (!Object.Equals(value, _qtalib1)) {
					OnPropertyChanging("Qtalib1");
					_qtalib1 = value;
					OnPropertyChanged("Qtalib1");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(14, 3)]
		public decimal? Qtalib2 {
			get  {
				return _qtalib2;
			}
			set  {
				if (!Object.Equals(value, _qtalib2)) {
					OnPropertyChanging("Qtalib2");
					_qtalib2 = value;
					OnPropertyChanged("Qtalib2");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(14, 3)]
		public decimal? Qtalib3 {
			get  {
				return _qtalib3;
			}
			set  {
				if (!Object.Equals(value, _qtalib3)) {
					OnPropertyChanging("Qtalib3");
					_qtalib3 = value;
					OnPropertyChanged("Qtalib3");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(14, 3)]
		public decimal? Qtalib4 {
			get  {
				return _qtalib4;
			}
			set  {
				if (!Object.Equals(value, _qtalib4)) {
					OnPropertyChanging("Qtalib4");
					_qtalib4 = value;
					OnPropertyChanged("Qtalib4");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(2, 0)]
		public decimal? Repartoreg {
			get  {
				return _repartoreg;
			}
			set  {
				if (!Object.Equals(value, _repartoreg)) {
					OnPropertyChanging("Repartoreg");
					_repartoreg = value;
					OnPropertyChanged("Repartoreg");
				}
			}
		}

		/// <summary>
		/// Scimp and Scper1 to Scper6 are stored as given. No discount is applied to any amount in
		/// this class.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(14, 6)]
		public decimal Scimp {
			get  {
				return _scimp;
			}
			set  {
				if (!Object.Equals(value, _scimp)) {
					OnPropertyChanging("Scimp");
					_scimp = value;
					OnPropertyChanged("Scimp");
				}
			}
		}

		[DataMember]
		[Mandatory]
		[WellFormedNumber(6, 3)]
		public decimal Scper1 {
			get  {
				return _scper1;
			}
			set  {
				if (!Object.Equals(value, _scper1)) {
					OnPropertyChanging("Scper1");
					_scper1 = value;
					OnPropertyChanged("Scper1");
				}
			}
		}

		[DataMember]
		[Mandatory]
		[WellFormedNumber(6, 3)]
		public decimal Scper2 {
			get  {
				return _scper2;
			}
			set  {
				if (!Object.Equals(value, _scper2)) {
					OnPropertyChanging("Scper2");
					_scper2 = value;
					OnPropertyChanged("Scper2");
				}
			}
		}

		[DataMember]
		[Mandatory]
		[WellFormedNumber(6, 3)]
		public decimal Scper3 {
			get  {
				return _scper3;
			}
			set  {
				if (!Object.Equals(value, _scper3)) {
					OnPropertyChanging("Scper3");
					_scper3 = value;
					OnPropertyChanged("Scper3");
				}
			}
		}

		[DataMember]
		[Mandatory]
		[WellFormedNumber(6, 3)]
		public decimal Scper4 {
			get  {
				return _scper4;
			}
			set  {
				if (!Object.Equals(value, _scper4)) {
					OnPropertyChanging("Scper4");
					_scper4 = value;
					OnPropertyChanged("Scper4");
				}
			}
		}

		[DataMember]
		[Mandatory]
		[WellFormedNumber(6, 3)]
		public decimal Scper5 {
			get  {
				return _scper5;
			}
			set  {
				if (!Object.Equals(value, _scper5)) {
					OnPropertyChanging("Scper5");
					_scper5 = value;
					OnPropertyChanged("Scper5");
				}
			}
		}

		[DataMember]
		[Mandatory]
		[WellFormedNumber(6, 3)]
		public decimal Scper6 {
			get  {
				return _scper6;
			}
			set  {
				if (!Object.Equals(value, _scper6)) {
					OnPropertyChanging("Scper6");
					_scper6 = value;
					OnPropertyChanged("Scper6");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(10, 0)]
		public int? StagioneMg5t {
			get  {
				return _stagioneMg5t;
			}
			set  {
				if (!Object.Equals(value, _stagioneMg5t)) {
					OnPropertyChanging("StagioneMg5t");
					_stagioneMg5t = value;
					OnPropertyChanged("StagioneMg5t");
				}
			}
		}

		/// <summary>
		/// Svar1 and Svar2 are free strings with plain change-only setters.
		/// </summary>
		[DataMember]
		[MaxTextLength(20)]
		public string Svar1 {
			get  {
				return _svar1;
			}
			set  {
				if (!Object.Equals(value, _svar1)) {
					OnPropertyChanging("Svar1");
					_svar1 = value;
					OnPropertyChanged("Svar1");
				}
			}
		}

		[DataMember]
		[MaxTextLength(20)]
		public string Svar2 {
			get  {
				return _svar2;
			}
			set  {
				if (!Object.Equals(value, _svar2)) {
					OnPropertyChanging("Svar2");
					_svar2 = value;
					OnPropertyChanged("Svar2");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(12, 5)]
		public decimal? Tara {
			get  {
				return _tara;
			}
			set  {
				if (!Object.Equals(value, _tara)) {
					OnPropertyChanging("Tara");
					_tara = value;
					OnPropertyChanged("Tara");
				}
			}
		}

		/// <summary>
		/// The unit-of-measure strings Um1, Um2, Umcapac, Umcf, Umpeso and Umvolume are stored
		/// independently, with no cross-checks in this class.
		/// </summary>
		[DataMember]
		[MaxTextLength(3)]
		public string Um1 {
			get  {
				return _um1;
			}
			set  {
				if (!Object.Equals(value, _um1)) {
					OnPropertyChanging("Um1");
					_um1 = value;
					OnPropertyChanged("Um1");
				}
			}
		}

		[DataMember]
		[MaxTextLength(3)]
		public string Um2 {
			get  {
				return _um2;
			}
			set  {
				if (!Object.Equals(value, _um2)) {
					OnPropertyChanging("Um2");
					_um2 = value;
					OnPropertyChanged("Um2");
				}
			}
		}

		[DataMember]
		[MaxTextLength(3)]
		public string Umcapac {
			get  {
				return _umcapac;
			}
			set  {
				if (!Object.Equals(value, _umcapac)) {
					OnPropertyChanging("Umcapac");
					_umcapac = value;
					OnPropertyChanged("Umcapac");
				}
			}
		}

		[DataMember]
		[MaxTextLength(3)]
		public string Umcf {
			get  {
				return _umcf;
			}
			set  {
				if (!Object.Equals(value, _umcf)) {
					OnPropertyChanging("Umcf");
					_umcf = value;
					OnPropertyChanged("Umcf");
				}
			}
		}

		[DataMember]
		[MaxTextLength(3)]
		public string Umpeso {
			get  {
				return _umpeso;
			}
			set  {
				if (!Object.Equals(value, _umpeso)) {
					OnPropertyChanging("Umpeso");
					_umpeso = value;
					OnPropertyChanged("Umpeso");
				}
			}
		}

		[DataMember]
		[MaxTextLength(3)]
		public string Umvolume {
			get  {
				return _umvolume;
			}
			set  {
				if (!Object.Equals(value, _umvolume)) {
					OnPropertyChanging("Umvolume");
					_umvolume = value;
					OnPropertyChanged("Umvolume");
				}
			}
		}

		/// <summary>
		/// Vallib1 to Vallib4 are four nullable numeric slots that mirror the Qtalib group and
		/// carry no logic here.
		/// </summary>
		[DataMember]
		[WellFormedNumber(14, 3)]
		public decimal? Vallib1 {
			get  {
				return _vallib1;
			}
			set  {
				if (!Object.Equals(value, _vallib1)) {
					OnPropertyChanging("Vallib1");
					_vallib1 = value;
					OnPropertyChanged("Vallib1");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(14, 3)]
		public decimal? Vallib2 {
			get  {
				return _vallib2;
			}
			set  {
				if (!Object.Equals(value, _vallib2)) {
					OnPropertyChanging("Vallib2");
					_vallib2 = value;
					OnPropertyChanged("Vallib2");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(14, 3)]
		public decimal? Vallib3 {
			get  {
				return _vallib3;
			}
			set  {
				if (!Object.Equals(value, _vallib3)) {
					OnPropertyChanging("Vallib3");
					_vallib3 = value;
					OnPropertyChanged("Vallib3");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(14, 3)]
		public decimal? Vallib4 {
			get  {
				return _vallib4;
			}
			set  {
				if (!Object.Equals(value, _vallib4)) {
					OnPropertyChanging("Vallib4");
					_vallib4 = value;
					OnPropertyChanged("Vallib4");
				}
			}
		}

		/// <summary>
		/// A plain string column; the *Val amount columns are not recomputed when it changes.
		/// </summary>
		[DataMember]
		[MaxTextLength(4)]
		public string ValutaCg08 {
			get  {
				return _valutaCg08;
			}
			set  {
				if (!Object.Equals(value, _valutaCg08)) {
					OnPropertyChanging("ValutaCg08");
					_valutaCg08 = value;
					OnPropertyChanged("ValutaCg08");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(12, 5)]
		public decimal? Volume {
			get  {
				return _volume;
			}
			set  {
				if (!Object.Equals(value, _volume)) {
					OnPropertyChanging("Volume");
					_volume = value;
					OnPropertyChanged("Volume");
				}
			}
		}

		/// <summary>
		/// Casts the base class's current key to the concrete key type. The Ditta and NumReg
		/// setters write through it, so a key of another type would throw InvalidCastException
		/// there.
		/// </summary>
		public DocumentoCorpoMG.DocumentoCorpoMGKey CurrentKey {
			get {
				return (DocumentoCorpoMG.DocumentoCorpoMGKey)((IEntityWithKey)this).CurrentKey;
			}
		}
		#endregion

		#region Child Entities

		[DataMember]
		[InternalSingleRelation]
		public DocumentoCorpoCOINMG DocumentoCorpoCOINMG {
			get {
				return _documentoCorpoCOINMG;
			}
			internal set {
				if (!Object.Equals(value, _documentoCorpoCOINMG)) {
					// Runs before any change event, so a failing check leaves both the field and
					// the Removed* slot unchanged. The two strings name this property and its
					// Removed* partner.
					ValidateInternalRelationCondition<DocumentoCorpoCOINMG>("DocumentoCorpoCOINMG", "RemovedDocumentoCorpoCOINMG", value);
					OnPropertyChanging("DocumentoCorpoCOINMG");
					// Clearing keeps the previous child in RemovedDocumentoCorpoCOINMG, which
					// GetRemovableEntities yields. A non-null value instead gets this row as its
					// ParentEntity before being stored.
					if (value == null) {
						RemovedDocumentoCorpoCOINMG = _documentoCorpoCOINMG;
					}
					else {
						((IEntity)value).ParentEntity = this;
					}
					_documentoCorpoCOINMG = value;
					OnPropertyChanged("DocumentoCorpoCOINMG");
				}
			}
		}
		[DataMember]
		[InternalMultipleRelation]
		public DocumentoCorpoEstesoMGSet RigaEstesa {
			get {
				// Lazy creation covers instances whose constructor did not run the set
				// initialisation. The new set is registered once, with this row as its owner.
				if (_rigaEstesa == null) {
					_rigaEstesa = new DocumentoCorpoEstesoMGSet(this);
					AddChildrenCollection(_rigaEstesa);
				}
				return _rigaEstesa;
			}
			internal set {
				if (!Object.Equals(value, _rigaEstesa)) {
					OnPropertyChanging("RigaEstesa");
					// Unregisters the old set before the swap so it is no longer tracked as one of
					// this row's child collections.
					if (_rigaEstesa != null) {
						RemoveChildrenCollection(_rigaEstesa);
					}
					_rigaEstesa = value;
					AddChildrenCollection(_rigaEstesa);
					OnPropertyChanged("RigaEstesa");
				}
			}
		}
		[DataMember]
		[InternalMultipleRelation]
		public DocumentoCorpoLottoMGSet RigaLotti {
			get {
				if (_rigaLotti == null) {
					_rigaLotti = new DocumentoCorpoLottoMGSet(this);
					AddChildrenCollection(_rigaLotti);
				}
				return _rigaLotti;
			}
			internal set {
				if (!Object.Equals(value, _rigaLotti)) {
					OnPropertyChanging("RigaLotti");
					if (_rigaLotti != null) {
						RemoveChildrenCollection(_rigaLotti);
					}
					_rigaLotti = value;
					AddChildrenCollection(_rigaLotti);
					OnPropertyChanged("RigaLotti");
				}
			}
		}

		/// <summary>
		/// Holds the RigaOrdine child detached by a null assignment until GetRemovableEntities
		/// reports it.
		/// </summary>
		[DataMember]
		internal DocumentoCorpoOrdineMG RemovedRigaOrdine { get; set; }

		[DataMember]
		[InternalSingleRelation]
		public DocumentoCorpoOrdineMG RigaOrdine {
			get {
				return _rigaOrdine;
			}
			internal set {
				if (!Object.Equals(value, _rigaOrdine)) {
					ValidateInternalRelationCondition<DocumentoCorpoOrdineMG>("RigaOrdine", "RemovedRigaOrdine", value);
					OnPropertyChanging("RigaOrdine");
					if (value == null) {
						RemovedRigaOrdine = _rigaOrdine;
					}
					else {
						((IEntity)value).ParentEntity = this;
					}
					_rigaOrdine = value;
					OnPropertyChanged("RigaOrdine");
				}
			}
		}
		[DataMember]
		[InternalMultipleRelation]
		public DocumentoCorpoPersonalizzatoMGSet RigaPersonalizzata {
			get {
				if (_rigaPersonalizzata == null) {
					_rigaPersonalizzata = new DocumentoCorpoPersonalizzatoMGSet(this);
					AddChildrenCollection(_rigaPersonalizzata);
				}
				return _rigaPersonalizzata;
			}
			internal set {
				if (!Object.Equals(value, _rigaPersonalizzata)) {
					OnPropertyChanging("RigaPersonalizzata");
					if (_rigaPersonalizzata != null) {
						RemoveChildrenCollection(_rigaPersonalizzata);
					}
					_rigaPersonalizzata = value;
					AddChildrenCollection(_rigaPersonalizzata);
					OnPropertyChanged("RigaPersonalizzata");
				}
			}
		}

		/// <summary>
		/// Receives the previous DocumentoCorpoProgettiMG when null is assigned to that relation.
		/// </summary>
		[DataMember]
		internal DocumentoCorpoProgettiMG RemovedDocumentoCorpoProgettiMG { get; set; }

		[DataMember]
		[InternalSingleRelation]
		public DocumentoCorpoProgettiMG DocumentoCorpoProgettiMG {
			get {
				return _documentoCorpoProgettiMG;
			}
			internal set {
				if (!Object.Equals(value, _documentoCorpoProgettiMG)) {
					ValidateInternalRelationCondition<DocumentoCorpoProgettiMG>("DocumentoCorpoProgettiMG", "RemovedDocumentoCorpoProgettiMG", value);
					OnPropertyChanging("DocumentoCorpoProgettiMG");
					if (value == null) {
						RemovedDocumentoCorpoProgettiMG = _documentoCorpoProgettiMG;
					}
					else {
						((IEntity)value).ParentEntity = this;
					}
					_documentoCorpoProgettiMG = value;
					OnPropertyChanged("DocumentoCorpoProgettiMG");
				}
			}
		}
		[DataMember]
		[InternalMultipleRelation]
		public DocumentoCorpoProvvigioniMGSet DocumentoCorpoProvvigioniMG {
			get {
				if (_documentoCorpoProvvigioniMG == null) {
					_documentoCorpoProvvigioniMG = new DocumentoCorpoProvvigioniMGSet(this);
					AddChildrenCollection(_documentoCorpoProvvigioniMG);
				}
				return _documentoCorpoProvvigioniMG;
			}
			internal set {
				if (!Object.Equals(value, _documentoCorpoProvvigioniMG)) {
					OnPropertyChanging("DocumentoCorpoProvvigioniMG");
					if (_documentoCorpoProvvigioniMG != null) {
						RemoveChildrenCollection(_documentoCorpoProvvigioniMG);
					}
					_documentoCorpoProvvigioniMG = value;
					AddChildrenCollection(_documentoCorpoProvvigioniMG);
					OnPropertyChanged("DocumentoCorpoProvvigioniMG");
				}
			}
		}

		/// <summary>
		/// Receives the previous DocumentoCorpoRateiMG when null is assigned to that relation.
		/// </summary>
		[DataMember]
		internal DocumentoCorpoRateiMG RemovedDocumentoCorpoRateiMG { get; set; }

		[DataMember]
		[InternalSingleRelation]
		public DocumentoCorpoRateiMG DocumentoCorpoRateiMG {
			get {
				return _documentoCorpoRateiMG;
			}
			internal set {
				if (!Object.Equals(value, _documentoCorpoRateiMG)) {
					ValidateInternalRelationCondition<DocumentoCorpoRateiMG>("DocumentoCorpoRateiMG", "RemovedDocumentoCorpoRateiMG", value);
					OnPropertyChanging("DocumentoCorpoRateiMG");
					if (value == null) {
						RemovedDocumentoCorpoRateiMG = _documentoCorpoRateiMG;
					}
					else {
						((IEntity)value).ParentEntity = this;
					}
					_documentoCorpoRateiMG = value;
					OnPropertyChanged("DocumentoCorpoRateiMG");
				}
			}
		}
		[DataMember]
		[InternalMultipleRelation]
		public DocumentoCorpoRiferimentoMGSet RigaRiferimenti {
			get {
				if (_rigaRiferimenti == null) {
					_rigaRiferimenti = new DocumentoCorpoRiferimentoMGSet(this);
					AddChildrenCollection(_rigaRiferimenti);
				}
				return _rigaRiferimenti;
			}
			internal set {
				if (!Object.Equals(value, _rigaRiferimenti)) {
					OnPropertyChanging("RigaRiferimenti");
					if (_rigaRiferimenti != null) {
						RemoveChildrenCollection(_rigaRiferimenti);
					}
					_rigaRiferimenti = value;
					AddChildrenCollection(_rigaRiferimenti);
					OnPropertyChanged("RigaRiferimenti");
				}
			}
		}

        #endregion

		#region External Entities
		[DataMember]
		[InternalSingleRelation]
		public StatoAttualeCO StatoAttualeCO {
			get {
				return _statoAttualeCO;
			}
			internal set {
				if (!Object.Equals(value, _statoAttualeCO)) {
					ValidateInternalRelationCondition<StatoAttualeCO>("StatoAttualeCO", "RemovedStatoAttualeCO", value);
					OnPropertyChanging("StatoAttualeCO");
					if (value == null) {
						RemovedStatoAttualeCO = _statoAttualeCO;
					}
					else {
						((IEntity)value).ParentEntity = this;
					}
					_statoAttualeCO = value;
					// Copies the state's "Guid" into Do30Guid through its setter, so Do30Guid
					// raises its own change events inside this one. On null, Do30Guid keeps its
					// last value.
					if (value != null) {
						Do30Guid = (System.Guid) StatoAttualeCO.GetPropertyValue("Guid");
					}

                    // Subscribers receive the new state, which may be null, before the
                    // StatoAttualeCO-changed notification. The null check avoids invoking an event
                    // with no handlers.
                    if (OnStatoAttualePropertyChanged != null) {
                        OnStatoAttualePropertyChanged(this, new StatoAttualeEventArgs(value));
                    }
					OnPropertyChanged("StatoAttualeCO");
				}
			}
		}
		#endregion

		#region Parent Entities
		[DataMember]
		public DocumentoTestataMG Parent {
			get {
				// The `as` cast returns null when the parent entity is missing or of another type.
				// In that case Ditta and NumReg fall back to their local fields.
				return ((IEntity)this).ParentEntity as DocumentoTestataMG;
			}
			set {
				// Compares with the stored parent entity, so assigning the same header again
				// raises nothing and copies nothing.
				if (!Object.Equals(value, ((IEntity)this).ParentEntity)) {
					OnPropertyChanging("Parent");
					((IEntity)this).ParentEntity = value;
					if (value != null) {
						// Runs after ParentEntity is set, so the Ditta and NumReg setters see a
						// parent and take their silent branch: no events and no key update.
						// Example: parent Ditta 3 means _ditta becomes 3 quietly, and it is kept
						// if the parent is later set to null.
						Ditta = (decimal)Parent.GetPropertyValue("Ditta");
						NumReg = (string)Parent.GetPropertyValue("NumReg");
					}
					OnPropertyChanged("Parent");
				}
			}
		}
		#endregion

		#region SetExternal methods

		/// <summary>
		/// Il metodo permette di associare alla entity corrente la entity esterna della quale
		/// viene fornita la chiave, facendo il caricamento dal datastore tramite la connessione 
		/// corrente
		/// </summary>
		/// <param name="externalKey">Externa Key</param>
		public void SetExternal_ArticoloMG_FromKey(ArticoloMG.ArticoloMGKey externalKey) {
			// Passes the relation name and key to the inherited LoadExternal. The string must
			// equal the property name "ArticoloMG", as in Informations, for the loaded entity to
			// reach the right slot.
			this.LoadExternal("ArticoloMG", externalKey);
		}

		/// <summary>
		/// Il metodo permette di associare alla entity corrente la entity esterna della quale
		/// viene fornita la chiave, facendo il caricamento dal datastore tramite la connessione 
		/// corrente
		/// </summary>
		/// <param name="externalKey">Externa Key</param>
		public void SetExternal_CodIvaCO_FromKey(CodIvaCO.CodIvaCOKey externalKey) {
			// Loads into the CodIvaCO slot. The relation string, not the key type, decides which
			// tax-code property is filled.
			this.LoadExternal("CodIvaCO", externalKey);
		}

		/// <summary>
		/// Il metodo permette di associare alla entity corrente la entity esterna della quale
		/// viene fornita la chiave, facendo il caricamento dal datastore tramite la connessione 
		/// corrente
		/// </summary>
		/// <param name="externalKey">Externa Key</param>
		public void SetExternal_CodIvaCOEff_FromKey(CodIvaCO.CodIvaCOKey externalKey) {
			// Takes the same key type as the CodIvaCO loader; only the "CodIvaCOEff" string sends
			// the result to the second slot and so to AlivaeffCg28.
			this.LoadExternal("CodIvaCOEff", externalKey);
		}

		/// <summary>
		/// Il metodo permette di associare alla entity corrente la entity esterna della quale
		/// viene fornita la chiave, facendo il caricamento dal datastore tramite la connessione 
		/// corrente
		/// </summary>
		/// <param name="externalKey">Externa Key</param>
		public void SetExternal_EsclusioneSpesaMG_FromKey(EsclusioneSpesaMG.EsclusioneSpesaMGKey externalKey) {
			// The four exclusion loaders share one key type and differ only in the relation
			// string, which picks the slot and thus which Codescl*Mg82 column gets the code.
			this.LoadExternal("EsclusioneSpesaMG", externalKey);
		}

		/// <summary>
		/// Il metodo permette di associare alla entity corrente la entity esterna della quale
		/// viene fornita la chiave, facendo il caricamento dal datastore tramite la connessione 
		/// corrente
		/// </summary>
		/// <param name="externalKey">Externa Key</param>
		public void SetExternal_EsclusioneSpesaMG2_FromKey(EsclusioneSpesaMG.EsclusioneSpesaMGKey externalKey) {
			// Targets the second exclusion slot.
			this.LoadExternal("EsclusioneSpesaMG2", externalKey);
		}

		/// <summary>
		/// Il metodo permette di associare alla entity corrente la entity esterna della quale
		/// viene fornita la chiave, facendo il caricamento dal datastore tramite la connessione 
		/// corrente
		/// </summary>
		/// <param name="externalKey">Externa Key</param>
		public void SetExternal_EsclusioneSpesaMG3_FromKey(EsclusioneSpesaMG.EsclusioneSpesaMGKey externalKey) {
			// Targets the third exclusion slot.
			this.LoadExternal("EsclusioneSpesaMG3", externalKey);
		}

		/// <summary>
		/// Il metodo permette di associare alla entity corrente la entity esterna della quale
		/// viene fornita la chiave, facendo il caricamento dal datastore tramite la connessione 
		/// corrente
		/// </summary>
		/// <param name="externalKey">Externa Key</param>
		public void SetExternal_EsclusioneSpesaMG4_FromKey(EsclusioneSpesaMG.EsclusioneSpesaMGKey externalKey) {
			// Targets the fourth exclusion slot.
			this.LoadExternal("EsclusioneSpesaMG4", externalKey);
		}

		/// <summary>
		/// Il metodo permette di associare alla entity corrente la entity esterna della quale
		/// viene fornita la chiave, facendo il caricamento dal datastore tramite la connessione 
		/// corrente
		/// </summary>
		/// <param name="externalKey">Externa Key</param>
		public void SetExternal_SpesaVariaMG_FromKey(SpesaVariaMG.SpesaVariaMGKey externalKey) {
			// Loads into the SpesaVariaMG slot, which in turn fills CodspesaMg04.
			this.LoadExternal("SpesaVariaMG", externalKey);
		}

		/// <summary>
		/// Il metodo permette di associare alla entity corrente la entity esterna della quale
		/// viene fornita la chiave, facendo il caricamento dal datastore tramite la connessione 
		/// corrente
		/// </summary>
		/// <param name="externalKey">Externa Key</param>
		public void SetExternal_TestoFissoMG_FromKey(TestoFissoMG.TestoFissoMGKey externalKey) {
			// Loads into the TestoFissoMG slot, which in turn fills CodtestofixMg62.
			this.LoadExternal("TestoFissoMG", externalKey);
		}
        #endregion

        #region CreateNewEntity methods
        /// <summary>
        /// Crea una nuova entity di tipo DocumentoCorpoCOINMG figlia di this, inizializzata 
        /// con i valori di default
        /// </summary>
        /// <returns>reference a oggetto DocumentoCorpoCOINMG nuovo</returns>
        public DocumentoCorpoCOINMG CreateNewEntityDocumentoCorpoCOINMG()  {
            // Builds and default-initialises the child but does not attach it. The caller must
            // still assign it to DocumentoCorpoCOINMG to set its ParentEntity.
            var result = new DocumentoCorpoCOINMG();
            ((IEntity)result).InitializeWithDefaults();
            return result;
        }

        public void AddNewEntityDocumentoCorpoPersonalizzatoMG() {
        }

        /// <summary>
        /// Crea una nuova entity di tipo DocumentoCorpoOrdineMG figlia di this, inizializzata 
        /// con i valori di default
        /// </summary>
        /// <returns>reference a oggetto DocumentoCorpoOrdineMG nuovo</returns>
        public DocumentoCorpoOrdineMG CreateNewEntityDocumentoCorpoOrdineMG()  {
            // Returns a detached, default-initialised row; assigning it to RigaOrdine is what
            // links it to this row.
            var result = new DocumentoCorpoOrdineMG();
            ((IEntity)result).InitializeWithDefaults();
            return result;
        }

        /// <summary>
        /// Crea una nuova entity di tipo DocumentoCorpoProgettiMG figlia di this, inizializzata 
        /// con i valori di default
        /// </summary>
        /// <returns>reference a oggetto DocumentoCorpoProgettiMG nuovo</returns>
        public DocumentoCorpoProgettiMG CreateNewEntityDocumentoCorpoProgettiMG()  {
            // Returns a detached child; it becomes part of this row only when assigned to
            // DocumentoCorpoProgettiMG.
            var result = new DocumentoCorpoProgettiMG();
            ((IEntity)result).InitializeWithDefaults();
            return result;
        }

        /// <summary>
        /// Crea una nuova entity di tipo DocumentoCorpoRateiMG figlia di this, inizializzata 
        /// con i valori di default
        /// </summary>
        /// <returns>reference a oggetto DocumentoCorpoRateiMG nuovo</returns>
        public DocumentoCorpoRateiMG CreateNewEntityDocumentoCorpoRateiMG()  {
            // Returns a detached child; attach it through DocumentoCorpoRateiMG.
            var result = new DocumentoCorpoRateiMG();
            ((IEntity)result).InitializeWithDefaults();
            return result;
        }

        /// <summary>
        /// Crea una nuova entity di tipo StatoAttualeCO figlia di this, inizializzata
        /// con i valori di default		
        /// </summary>
		/// <returns>reference a oggetto StatoAttualeCO nuovo</returns>
		public StatoAttualeCO CreateNewEntityStatoAttualeCO()  {
			// Returns a detached state. Assigning it to StatoAttualeCO is what copies its Guid
			// into Do30Guid and raises OnStatoAttualePropertyChanged.
			var result = new StatoAttualeCO();
            ((IEntity)result).InitializeWithDefaults();
            return result;
		}
		#endregion

        #region Stato Attuale Methods

		/// <summary>
		///  Inizializza lo stato attuale da applicare alla DocumentoCorpoMG 
		/// </summary>
		/// <param name="item">chiave dello stato attuale</param>
		/// <returns>true se inizializzato, false altrimenti</returns>
		public bool InitializeStatoAttuale(RangeValueItem item) {
			// A null item returns false without creating a StatoManager. A null literal argument
			// resolves to this overload, because null cannot convert to short.
			if (item == null) {
				return false;
			}
			// A new StatoManager is created per call, and the result is whatever that manager
			// reports for this row and item.
			StatoManager manager = new StatoManager();
			return manager.InitializeStatoAttuale(this, item);
		}

        /// <summary>
        /// Inizializza lo stato attuale da applicare alla entity corrente se non inizializzato.
		/// Può essere iniozializzato con valori di default o utilizzando i parametri opzionali
		/// passati alla funzione.
        /// </summary>
		/// <param name="statoCode">optional; Stato Code</param>
		/// <param name="idFlusso">optional; ID Flusso</param>
        /// <returns>true se lo stato è stato assegnato, false altrimenti</returns>
		public bool InitializeStatoAttuale(short statoCode = 0, short idFlusso = 0) {
			// Returns false when a state is already attached, so this overload never replaces an
			// existing state. A call with no arguments binds here through the optional parameters.
			if (this.StatoAttualeCO != null) {
				return false;
			}
			StatoManager manager = new StatoManager();
			// Both values must be non-zero to use the explicit overload. For example, statoCode 4
			// with idFlusso 0 falls back to the default initialisation, and so does the plain call
			// with no arguments.
			var result = (statoCode == 0 || idFlusso == 0)
					   ? manager.InitializeStatoAttuale(this)
					   : manager.InitializeStatoAttuale(this, statoCode, idFlusso, null);
			return result;
		}

		/// <summary>
		/// Evento sollevato al cambio dello stato attuale
		/// </summary>
		public event EventHandler<StatoAttualeEventArgs> OnStatoAttualePropertyChanged;
        #endregion

		#region CompareTo Methods

        /// <summary>
        /// Restituisce vero se gli oggetti sono uguali
        /// </summary>      
        public override bool Equals(object obj) {
            // The base comparison must succeed first. After it, obj is cast straight to this type,
            // and the three key columns are compared.
            if (base.Equals(obj) == false) {
                return false;
            }
            var other = (DocumentoCorpoMG)obj;
            // Ditta and NumReg are read through their getters, so for attached rows the parents'
            // values are compared. Decimal comparison ignores scale, so 5 and 5.00 match.
            if (!Object.Equals(Ditta, other.Ditta)) return false;
            if (!Object.Equals(NumReg, other.NumReg)) return false;
            if (!Object.Equals(ProgrRiga, other.ProgrRiga)) return false;
            // After the key columns match, the base class gets a further say on items that were
            // added.
            if (!base.CustomEqualityEvaluationForAddedItems(other)) {
                return false;
            }

            // Types that implement ICanExtendEntityEquals for this class can add their own check.
            // Without it, rows that reach this point are equal.
            ICanExtendEntityEquals<DocumentoCorpoMG> that = this as ICanExtendEntityEquals<DocumentoCorpoMG>;
			return that != null ? that.ExtendEquals(other) : true;
        }

        /// <summary>
        /// Restituisce hashcode
        /// </summary>      
        public override int GetHashCode() {
            // XORs the three key hashes with the optional extension hash. Equal component hashes
            // cancel: with Ditta 1 and ProgrRiga 1, both decimal hashes are the same, so the
            // result is just NumReg's hash. Since the inputs are mutable, change them only while
            // the row is not held in a hashed collection.
            int result = Ditta.GetHashCode() ^ (NumReg != null ? NumReg.GetHashCode() : 0) ^ ProgrRiga.GetHashCode();
            ICanExtendEntityEquals<DocumentoCorpoMG> that = this as ICanExtendEntityEquals<DocumentoCorpoMG>;
			return result ^ (that != null ? that.ExtendGetHashCode() : 0);
        }
       
        /// <summary>
        /// Restituisce vero se sono uguali
        /// </summary>  
        public static bool operator ==(DocumentoCorpoMG obj, DocumentoCorpoMG other) {
            // Casting to object avoids calling this operator recursively. A null left side equals
            // only a null right side; otherwise the result comes from Equals.
            return (object)obj != null ? obj.Equals(other) : (object)other == null;
        }

        /// <summary>
        /// Restituisce vero se sono diversi
        /// </summary>  
        public static bool operator !=(DocumentoCorpoMG obj, DocumentoCorpoMG other) {
            // Defined as the negation of ==, so both operators always agree.
            return !(obj == other);
        }
		#endregion

		#region Other Methods

		/// <summary>
		/// Implementazione del metodo GetRemovableEntities
		/// </summary>	
		/// <returns>IEnumerable per scandire tutte le entità figlie (child, internal, associative) dell'aggregato 
		/// rimosse e in memoria</returns>
		protected override IEnumerable<IEntity> GetRemovableEntities() {
			// Yields all five Removed* slots in a fixed order, including those that are still
			// null.
			yield return this.RemovedDocumentoCorpoCOINMG;
			yield return this.RemovedRigaOrdine;
			yield return this.RemovedDocumentoCorpoProgettiMG;
			yield return this.RemovedDocumentoCorpoRateiMG;
			yield return this.RemovedStatoAttualeCO;
		}

		/// <summary>
		/// Crea una nuova entity di tipo DocumentoCorpoMGKey, inizializzata con i dati in memoria
		/// </summary>
		/// <returns></returns>
		public override IEntityKey CreateKey() {
			// Returns an unbound key whose columns read their own fields until an owner is set.
			return new DocumentoCorpoMGKey();
		}

		/// <summary>
		/// Crea una nuova entity di tipo DocumentoCorpoMGKey, inizializzata con i valori passati
		/// </summary>
		/// <param name="currentEntity">Entity</param>
		/// <returns></returns>
		public override IEntityKey CreateKey(IEntity currentEntity) {
			// Binds the new key to the given row through the base constructor. The cast throws
			// InvalidCastException for any other entity type.
			return new DocumentoCorpoMGKey((DocumentoCorpoMG)currentEntity);
		}
		#endregion

	#region Entity Class Key

	///<summary>
	/// DocumentoCorpoMGKey, rappresenta chiave per l'oggetto DocumentoCorpoMG
	///</summary>
	[DataContract(IsReference = true)]
	public class DocumentoCorpoMGKey : BaseKey {

		#region Constructors

		/// <summary>
		/// Costruttore.
		/// </summary>
		public DocumentoCorpoMGKey() {
		}

		/// <summary>
		/// Costruttore.
		/// </summary>
		public DocumentoCorpoMGKey(DocumentoCorpoMG currentEntity) : base(currentEntity) {
		}
		#endregion

		#region Entity key columns

		/// <summary>
		/// Used only while the key has no EntityOwner; with an owner, reads and writes go through
		/// the row.
		/// </summary>
		private decimal _ditta;

		[DataMember]
		public decimal Ditta {
			get {
				// With an owner, the row's Ditta is returned, which comes from the parent when
				// attached, so the key never shows a stale value.
				if (this.EntityOwner != null) {
					return ((DocumentoCorpoMG)this.EntityOwner).Ditta;
				}
				return _ditta;
			}
			set {
				// The local field is always written, then forwarded to the row's private setter,
				// which this nested class can reach. If the row has a parent, the forward is
				// silent and the key keeps reading the parent's value.
				_ditta = value;
				if (this.EntityOwner != null) {
					((DocumentoCorpoMG)this.EntityOwner).Ditta = value;
				}
			}
		}

		/// <summary>
		/// Backs NumReg for an unbound key.
		/// </summary>
		private string _numReg;

		[DataMember]
		public string NumReg {
			get {
				if (this.EntityOwner != null) {
					return ((DocumentoCorpoMG)this.EntityOwner).NumReg;
				}
				return _numReg;
			}
			// Example with an attached owner: setting "X" stores it locally, and the row's NumReg
			// setter stores it silently because a parent exists. Reading the key still returns the
			// parent's NumReg, not "X".
			set {
				_numReg = value;
				if (this.EntityOwner != null) {
					((DocumentoCorpoMG)this.EntityOwner).NumReg = value;
				}
			}
		}

		/// <summary>
		/// Backs ProgrRiga for an unbound key.
		/// </summary>
		private decimal _progrRiga;

		[DataMember]
		public decimal ProgrRiga {
			get {
				if (this.EntityOwner != null) {
					return ((DocumentoCorpoMG)this.EntityOwner).ProgrRiga;
				}
				return _progrRiga;
			}
			set {
				// Forwarding uses the row's public setter, which raises events on change but,
				// unlike Ditta and NumReg, does not call back into the key.
				_progrRiga = value;
				if (this.EntityOwner != null) {
					((DocumentoCorpoMG)this.EntityOwner).ProgrRiga = value;
				}
			}
		}
		#endregion
	}
	#endregion

		#region Informations class
		///	<summary>
		///	DocumentoCorpoMG: Entity che rappresenta la tabella "DO30_DOCCORPO" nel database.
		///	Righe dei documenti
		///	<para>
		///	Eredita da <see cref="BaseEntity" />
		///	</para>
		///	</summary>
		public static class Informations {
			/// <summary>
			/// Name strings for the entity, its set, every property and every relation. The
			/// property strings equal the names passed to OnPropertyChanging, OnPropertyChanged and
			/// LoadExternal, so renaming a property requires renaming its constant too.
			/// </summary>
			public const string EntityName = "DocumentoCorpoMG";
			public const string EntitySetName = "DocumentoCorpoMGSet";
			/// <summary>
			/// The scalar property names, in alphabetical order as in the field list.
			/// </summary>
			public const string AlivaCg28 = "AlivaCg28";
			public const string AlivacompCg28 = "AlivacompCg28";
			public const string AlivaeffCg28 = "AlivaeffCg28";
			public const string Altezza = "Altezza";
			public const string AlyanteState = "AlyanteState";
			public const string Barcode = "Barcode";
			public const string Base = "Base";
			public const string Capacita = "Capacita";
			public const string CausmagMg51 = "CausmagMg51";
			public const string Cig = "Cig";
			public const string CodabbFa02 = "CodabbFa02";
			public const string CodartcampMg94 = "CodartcampMg94";
			public const string Codartcli = "Codartcli";
			public const string Codartfor = "Codartfor";
			public const string CodartMg66 = "CodartMg66";
			public const string CoddepcolMg58 = "CoddepcolMg58";
			public const string CoddepdistMg58 = "CoddepdistMg58";
			public const string CoddepMg58 = "CoddepMg58";
			public const string Codescl1Mg82 = "Codescl1Mg82";
			public const string Codescl2Mg82 = "Codescl2Mg82";
			public const string Codescl3Mg82 = "Codescl3Mg82";
			public const string Codescl4Mg82 = "Codescl4Mg82";
			public const string CodfasePd12 = "CodfasePd12";
			public const string CodgrucampMg94 = "CodgrucampMg94";
			public const string CodpagCg62 = "CodpagCg62";
			public const string CodschedaMg42 = "CodschedaMg42";
			public const string CodsedeCg31 = "CodsedeCg31";
			public const string CodspesaMg04 = "CodspesaMg04";
			public const string CodtestofixMg62 = "CodtestofixMg62";
			public const string Colli = "Colli";
			public const string Costotot = "Costotot";
			public const string CostototVal = "CostototVal";
			public const string CpmerceCg24 = "CpmerceCg24";
			public const string Cup = "Cup";
			public const string Descart = "Descart";
			public const string Descartl = "Descartl";
			public const string Ditta = "Ditta";
			public const string Do30Guid = "Do30Guid";
			public const string Estdescart = "Estdescart";
			public const string Estdescartl = "Estdescartl";
			public const string Fatconv = "Fatconv";
			public const string Fatconvcf = "Fatconvcf";
			public const string FlgAgggrupf = "FlgAgggrupf";
			public const string FlgAggmagaz = "FlgAggmagaz";
			public const string FlgAlivaeffvar = "FlgAlivaeffvar";
			public const string FlgCaricpf = "FlgCaricpf";
			public const string FlgContribinteg = "FlgContribinteg";
			public const string FlgContribprev = "FlgContribprev";
			public const string FlgDastgior = "FlgDastgior";
			public const string FlgEsclasspart = "FlgEsclasspart";
			public const string FlgEsclscpiede = "FlgEsclscpiede";
			public const string FlgEsclspese = "FlgEsclspese";
			public const string FlgEsclstamp = "FlgEsclstamp";
			public const string FlgEspldist = "FlgEspldist";
			public const string FlgEst = "FlgEst";
			public const string FlgEvasval = "FlgEvasval";
			public const string FlgIvaagincl = "FlgIvaagincl";
			public const string FlgIvacomp = "FlgIvacomp";
			public const string FlgIvandincl = "FlgIvandincl";
			public const string FlgIvaprincl = "FlgIvaprincl";
			public const string FlgIvarid = "FlgIvarid";
			public const string FlgIvaverde = "FlgIvaverde";
			public const string FlgMovimacc = "FlgMovimacc";
			public const string FlgMovimdesc = "FlgMovimdesc";
			public const string FlgMovimimp = "FlgMovimimp";
			public const string FlgNocamb = "FlgNocamb";
			public const string FlgNoprov = "FlgNoprov";
			public const string FlgOramin = "FlgOramin";
			public const string FlgPers = "FlgPers";
			public const string FlgPriceDiscForce = "FlgPriceDiscForce";
			public const string FlgPrscvar = "FlgPrscvar";
			public const string FlgQtacontr = "FlgQtacontr";
			public const string FlgRitacc = "FlgRitacc";
			public const string FlgRitenas = "FlgRitenas";
			public const string FlgSpdefile = "FlgSpdefile";
			public const string FlgStamgior = "FlgStamgior";
			public const string FlgStampdist = "FlgStampdist";
			public const string FlgStetic = "FlgStetic";
			public const string FlgStpart = "FlgStpart";
			public const string IdCo1a = "IdCo1a";
			public const string IdconfbaseCm12 = "IdconfbaseCm12";
			public const string IddisbaPd95 = "IddisbaPd95";
			public const string IdmediaCg99 = "IdmediaCg99";
			public const string Impnetscp = "Impnetscp";
			public const string ImpnetscpVal = "ImpnetscpVal";
			public const string Importo = "Importo";
			public const string Importoiva = "Importoiva";
			public const string ImportoivaVal = "ImportoivaVal";
			public const string ImportoVal = "ImportoVal";
			public const string Indaliqtipo = "Indaliqtipo";
			public const string Indcalcpre1 = "Indcalcpre1";
			public const string Indcalcpre2 = "Indcalcpre2";
			public const string Indcalcprecf = "Indcalcprecf";
			public const string Indcalcqta1 = "Indcalcqta1";
			public const string Indcalcqta2 = "Indcalcqta2";
			public const string Indcalcqtacf = "Indcalcqtacf";
			public const string Indcosvend = "Indcosvend";
			public const string Inddbcong = "Inddbcong";
			public const string Indinizfine = "Indinizfine";
			public const string Indlisacqven = "Indlisacqven";
			public const string Indlisfisso = "Indlisfisso";
			public const string Indlisprior = "Indlisprior";
			public const string Indmaguntot = "Indmaguntot";
			public const string Indmerceart62 = "Indmerceart62";
			public const string Indomadestriv = "Indomadestriv";
			public const string Indorigfabb = "Indorigfabb";
			public const string Indprovriga = "Indprovriga";
			public const string Indtipodati = "Indtipodati";
			public const string Indtipoespkit = "Indtipoespkit";
			public const string Indtipoomag = "Indtipoomag";
			public const string Indtiporiga = "Indtiporiga";
			public const string Indtotaliz = "Indtotaliz";
			public const string Indvalorizdiba = "Indvalorizdiba";
			public const string Ivaag = "Ivaag";
			public const string Ivand = "Ivand";
			public const string Ivapr = "Ivapr";
			public const string LineaFa05 = "LineaFa05";
			public const string Magimp = "Magimp";
			public const string Magper1 = "Magper1";
			public const string Magper2 = "Magper2";
			public const string Margimplorscp = "Margimplorscp";
			public const string Margimpnetscp = "Margimpnetscp";
			public const string Margmedlorscp = "Margmedlorscp";
			public const string Margmednetscp = "Margmednetscp";
			public const string Numlisfisso = "Numlisfisso";
			public const string Numlistcosvend = "Numlistcosvend";
			public const string Numlistdiba = "Numlistdiba";
			public const string NumReg = "NumReg";
			public const string NumregcolCo99 = "NumregcolCo99";
			public const string OpzioneMg5e = "OpzioneMg5e";
			public const string Pesol = "Pesol";
			public const string Peson = "Peson";
			public const string Prezzo1 = "Prezzo1";
			public const string Prezzo1iva = "Prezzo1iva";
			public const string Prezzo2 = "Prezzo2";
			public const string Prezzo2iva = "Prezzo2iva";
			public const string Prezzocf = "Prezzocf";
			public const string Prezzocfiva = "Prezzocfiva";
			public const string Profondita = "Profondita";
			public const string Progconfcomm = "Progconfcomm";
			public const string Progpadre = "Progpadre";
			public const string Progpkit = "Progpkit";
			public const string ProgrRiga = "ProgrRiga";
			public const string Progvisuasta = "Progvisuasta";
			public const string Pzconf = "Pzconf";
			public const string Qta1 = "Qta1";
			public const string Qta2 = "Qta2";
			public const string Qtacf = "Qtacf";
			public const string Qtalib1 = "Qtalib1";
			public const string Qtalib2 = "Qtalib2";
			public const string Qtalib3 = "Qtalib3";
			public const string Qtalib4 = "Qtalib4";
			public const string Repartoreg = "Repartoreg";
			public const string Scimp = "Scimp";
			public const string Scper1 = "Scper1";
			public const string Scper2 = "Scper2";
			public const string Scper3 = "Scper3";
			public const string Scper4 = "Scper4";
			public const string Scper5 = "Scper5";
			public const string Scper6 = "Scper6";
			public const string StagioneMg5t = "StagioneMg5t";
			public const string Svar1 = "Svar1";
			public const string Svar2 = "Svar2";
			public const string Tara = "Tara";
			public const string Um1 = "Um1";
			public const string Um2 = "Um2";
			public const string Umcapac = "Umcapac";
			public const string Umcf = "Umcf";
			public const string Umpeso = "Umpeso";
			public const string Umvolume = "Umvolume";
			public const string Vallib1 = "Vallib1";
			public const string Vallib2 = "Vallib2";
			public const string Vallib3 = "Vallib3";
			public const string Vallib4 = "Vallib4";
			public const string ValutaCg08 = "ValutaCg08";
			public const string Volume = "Volume";

			/// <summary>
			/// The child relation names, the same strings the relation setters pass to
			/// ValidateInternalRelationCondition and the change events.
			/// </summary>
			public const string DocumentoCorpoCOINMG = "DocumentoCorpoCOINMG";
			public const string RigaEstesa = "RigaEstesa";
			public const string RigaLotti = "RigaLotti";
			public const string RigaOrdine = "RigaOrdine";
			public const string RigaPersonalizzata = "RigaPersonalizzata";
			public const string DocumentoCorpoProgettiMG = "DocumentoCorpoProgettiMG";
			public const string DocumentoCorpoProvvigioniMG = "DocumentoCorpoProvvigioniMG";
			public const string DocumentoCorpoRateiMG = "DocumentoCorpoRateiMG";
			public const string RigaRiferimenti = "RigaRiferimenti";

			/// <summary>
			/// The state relation name, kept apart from the child relations.
			/// </summary>
			public const string StatoAttualeCO = "StatoAttualeCO";

			/// <summary>
			/// The parent relation name.
			/// </summary>
			public const string Parent = "Parent";

			/// <summary>
			/// The lookup relation names from here on are the strings the SetExternal_* methods
			/// pass to LoadExternal.
			/// </summary>
			public const string ArticoloMG = "ArticoloMG";

			public const string CodIvaCO = "CodIvaCO";

			public const string CodIvaCOEff = "CodIvaCOEff";

			public const string EsclusioneSpesaMG = "EsclusioneSpesaMG";

			public const string EsclusioneSpesaMG2 = "EsclusioneSpesaMG2";

			public const string EsclusioneSpesaMG3 = "EsclusioneSpesaMG3";

			public const string EsclusioneSpesaMG4 = "EsclusioneSpesaMG4";

			public const string SpesaVariaMG = "SpesaVariaMG";

			public const string TestoFissoMG = "TestoFissoMG";

		}
		#endregion

    #region Database informations
		///	<summary>
		///	DocumentoCorpoMG: Entity che rappresenta la tabella "DO30_DOCCORPO" nel database.
		///	Righe dei documenti
		///	<para>
		///	Eredita da <see cref="BaseEntity" />
		///	</para>
		///	</summary>
		public static class DatabaseInformations {
			/// <summary>
			/// Maps property names to table columns. Its constant names match Informations so the
			/// two can be paired, but it has no entry for AlyanteState or FlgPriceDiscForce.
			/// </summary>
			public const string TableName = @"DO30_DOCCORPO";
			/// <summary>
			/// Most columns are the DO30_ prefix plus the upper-cased property name, with an
			/// underscore before a trailing table suffix.
			/// </summary>
			public const string AlivaCg28 = "DO30_ALIVA_CG28";
			public const string AlivacompCg28 = "DO30_ALIVACOMP_CG28";
			public const string AlivaeffCg28 = "DO30_ALIVAEFF_CG28";
			public const string Altezza = "DO30_ALTEZZA";
			public const string Barcode = "DO30_BARCODE";
			public const string Base = "DO30_BASE";
			public const string Capacita = "DO30_CAPACITA";
			public const string CausmagMg51 = "DO30_CAUSMAG_MG51";
			public const string Cig = "DO30_CIG";
			public const string CodabbFa02 = "DO30_CODABB_FA02";
			public const string CodartcampMg94 = "DO30_CODARTCAMP_MG94";
			public const string Codartcli = "DO30_CODARTCLI";
			public const string Codartfor = "DO30_CODARTFOR";
			public const string CodartMg66 = "DO30_CODART_MG66";
			public const string CoddepcolMg58 = "DO30_CODDEPCOL_MG58";
			public const string CoddepdistMg58 = "DO30_CODDEPDIST_MG58";
			public const string CoddepMg58 = "DO30_CODDEP_MG58";
			public const string Codescl1Mg82 = "DO30_CODESCL1_MG82";
			public const string Codescl2Mg82 = "DO30_CODESCL2_MG82";
			public const string Codescl3Mg82 = "DO30_CODESCL3_MG82";
			public const string Codescl4Mg82 = "DO30_CODESCL4_MG82";
			public const string CodfasePd12 = "DO30_CODFASE_PD12";
			public const string CodgrucampMg94 = "DO30_CODGRUCAMP_MG94";
			public const string CodpagCg62 = "DO30_CODPAG_CG62";
			public const string CodschedaMg42 = "DO30_CODSCHEDA_MG42";
			public const string CodsedeCg31 = "DO30_CODSEDE_CG31";
			public const string CodspesaMg04 = "DO30_CODSPESA_MG04";
			public const string CodtestofixMg62 = "DO30_CODTESTOFIX_MG62";
			public const string Colli = "DO30_COLLI";
			public const string Costotot = "DO30_COSTOTOT";
			public const string CostototVal = "DO30_COSTOTOT_VAL";
			public const string CpmerceCg24 = "DO30_CPMERCE_CG24";
			public const string Cup = "DO30_CUP";
			public const string Descart = "DO30_DESCART";
			public const string Descartl = "DO30_DESCARTL";
			/// <summary>
			/// This column breaks the naming pattern: the property is Ditta but the column adds a
			/// _CG18 suffix, so the mapping must come from this constant rather than from the
			/// property name.
			/// </summary>
			public const string Ditta = "DO30_DITTA_CG18";
			public const string Do30Guid = "DO30_GUID";
			public const string Estdescart = "DO30_ESTDESCART";
			public const string Estdescartl = "DO30_ESTDESCARTL";
			public const string Fatconv = "DO30_FATCONV";
			public const string Fatconvcf = "DO30_FATCONVCF";
			public const string FlgAgggrupf = "DO30_FLGAGGGRUPF";
			public const string FlgAggmagaz = "DO30_FLGAGGMAGAZ";
			public const string FlgAlivaeffvar = "DO30_FLGALIVAEFFVAR";
			public const string FlgCaricpf = "DO30_FLGCARICPF";
			public const string FlgContribinteg = "DO30_FLGCONTRIBINTEG";
			public const string FlgContribprev = "DO30_FLGCONTRIBPREV";
			public const string FlgDastgior = "DO30_FLGDASTGIOR";
			public const string FlgEsclasspart = "DO30_FLGESCLASSPART";
			public const string FlgEsclscpiede = "DO30_FLGESCLSCPIEDE";
			public const string FlgEsclspese = "DO30_FLGESCLSPESE";
			public const string FlgEsclstamp = "DO30_FLGESCLSTAMP";
			public const string FlgEspldist = "DO30_FLGESPLDIST";
			public const string FlgEst = "DO30_FLGEST";
			public const string FlgEvasval = "DO30_FLGEVASVAL";
			public const string FlgIvaagincl = "DO30_FLGIVAAGINCL";
			public const string FlgIvacomp = "DO30_FLGIVACOMP";
			public const string FlgIvandincl = "DO30_FLGIVANDINCL";
			public const string FlgIvaprincl = "DO30_FLGIVAPRINCL";
			public const string FlgIvarid = "DO30_FLGIVARID";
			public const string FlgIvaverde = "DO30_FLGIVAVERDE";
			public const string FlgMovimacc = "DO30_FLGMOVIMACC";
			public const string FlgMovimdesc = "DO30_FLGMOVIMDESC";
			public const string FlgMovimimp = "DO30_FLGMOVIMIMP";
			public const string FlgNocamb = "DO30_FLGNOCAMB";
			public const string FlgNoprov = "DO30_FLGNOPROV";
			public const string FlgOramin = "DO30_FLGORAMIN";
			public const string FlgPers = "DO30_FLGPERS";
			public const string FlgPrscvar = "DO30_FLGPRSCVAR";
			public const string FlgQtacontr = "DO30_FLGQTACONTR";
			public const string FlgRitacc = "DO30_FLGRITACC";
			public const string FlgRitenas = "DO30_FLGRITENAS";
			public const string FlgSpdefile = "DO30_FLGSPDEFILE";
			public const string FlgStamgior = "DO30_FLGSTAMGIOR";
			public const string FlgStampdist = "DO30_FLGSTAMPDIST";
			public const string FlgStetic = "DO30_FLGSTETIC";
			public const string FlgStpart = "DO30_FLGSTPART";
			public const string IdCo1a = "DO30_ID_CO1A";
			public const string IdconfbaseCm12 = "DO30_IDCONFBASE_CM12";
			public const string IddisbaPd95 = "DO30_IDDISBA_PD95";
			public const string IdmediaCg99 = "DO30_IDMEDIA_CG99";
			public const string Impnetscp = "DO30_IMPNETSCP";
			public const string ImpnetscpVal = "DO30_IMPNETSCP_VAL";
			public const string Importo = "DO30_IMPORTO";
			public const string Importoiva = "DO30_IMPORTOIVA";
			public const string ImportoivaVal = "DO30_IMPORTOIVA_VAL";
			public const string ImportoVal = "DO30_IMPORTO_VAL";
			public const string Indaliqtipo = "DO30_INDALIQTIPO";
			public const string Indcalcpre1 = "DO30_INDCALCPRE1";
			public const string Indcalcpre2 = "DO30_INDCALCPRE2";
			public const string Indcalcprecf = "DO30_INDCALCPRECF";
			public const string Indcalcqta1 = "DO30_INDCALCQTA1";
			public const string Indcalcqta2 = "DO30_INDCALCQTA2";
			public const string Indcalcqtacf = "DO30_INDCALCQTACF";
			public const string Indcosvend = "DO30_INDCOSVEND";
			public const string Inddbcong = "DO30_INDDBCONG";
			public const string Indinizfine = "DO30_INDINIZFINE";
			public const string Indlisacqven = "DO30_INDLISACQVEN";
			public const string Indlisfisso = "DO30_INDLISFISSO";
			public const string Indlisprior = "DO30_INDLISPRIOR";
			public const string Indmaguntot = "DO30_INDMAGUNTOT";
			public const string Indmerceart62 = "DO30_INDMERCEART62";
			public const string Indomadestriv = "DO30_INDOMADESTRIV";
			public const string Indorigfabb = "DO30_INDORIGFABB";
			public const string Indprovriga = "DO30_INDPROVRIGA";
			public const string Indtipodati = "DO30_INDTIPODATI";
			public const string Indtipoespkit = "DO30_INDTIPOESPKIT";
			public const string Indtipoomag = "DO30_INDTIPOOMAG";
			public const string Indtiporiga = "DO30_INDTIPORIGA";
			public const string Indtotaliz = "DO30_INDTOTALIZ";
			public const string Indvalorizdiba = "DO30_INDVALORIZDIBA";
			public const string Ivaag = "DO30_IVAAG";
			public const string Ivand = "DO30_IVAND";
			public const string Ivapr = "DO30_IVAPR";
			public const string LineaFa05 = "DO30_LINEA_FA05";
			public const string Magimp = "DO30_MAGIMP";
			public const string Magper1 = "DO30_MAGPER1";
			public const string Magper2 = "DO30_MAGPER2";
			public const string Margimplorscp = "DO30_MARGIMPLORSCP";
			public const string Margimpnetscp = "DO30_MARGIMPNETSCP";
			public const string Margmedlorscp = "DO30_MARGMEDLORSCP";
			public const string Margmednetscp = "DO30_MARGMEDNETSCP";
			public const string Numlisfisso = "DO30_NUMLISFISSO";
			public const string Numlistcosvend = "DO30_NUMLISTCOSVEND";
			public const string Numlistdiba = "DO30_NUMLISTDIBA";
			/// <summary>
			/// Also breaks the pattern: the property NumReg maps to a column with a _CO99 suffix,
			/// separate from NumregcolCo99 below.
			/// </summary>
			public const string NumReg = "DO30_NUMREG_CO99";
			public const string NumregcolCo99 = "DO30_NUMREGCOL_CO99";
			public const string OpzioneMg5e = "DO30_OPZIONE_MG5E";
			public const string Pesol = "DO30_PESOL";
			public const string Peson = "DO30_PESON";
			public const string Prezzo1 = "DO30_PREZZO1";
			public const string Prezzo1iva = "DO30_PREZZO1IVA";
			public const string Prezzo2 = "DO30_PREZZO2";
			public const string Prezzo2iva = "DO30_PREZZO2IVA";
			public const string Prezzocf = "DO30_PREZZOCF";
			public const string Prezzocfiva = "DO30_PREZZOCFIVA";
			public const string Profondita = "DO30_PROFONDITA";
			public const string Progconfcomm = "DO30_PROGCONFCOMM";
			public const string Progpadre = "DO30_PROGPADRE";
			public const string Progpkit = "DO30_PROGPKIT";
			public const string ProgrRiga = "DO30_PROGRIGA";
			public const string Progvisuasta = "DO30_PROGVISUASTA";
			public const string Pzconf = "DO30_PZCONF";
			public const string Qta1 = "DO30_QTA1";
			public const string Qta2 = "DO30_QTA2";
			public const string Qtacf = "DO30_QTACF";
			public const string Qtalib1 = "DO30_QTALIB1";
			public const string Qtalib2 = "DO30_QTALIB2";
			public const string Qtalib3 = "DO30_QTALIB3";
			public const string Qtalib4 = "DO30_QTALIB4";
			public const string Repartoreg = "DO30_REPARTOREG";
			public const string Scimp = "DO30_SCIMP";
			public const string Scper1 = "DO30_SCPER1";
			public const string Scper2 = "DO30_SCPER2";
			public const string Scper3 = "DO30_SCPER3";
			public const string Scper4 = "DO30_SCPER4";
			public const string Scper5 = "DO30_SCPER5";
			public const string Scper6 = "DO30_SCPER6";
			public const string StagioneMg5t = "DO30_STAGIONE_MG5T";
			public const string Svar1 = "DO30_SVAR1";
			public const string Svar2 = "DO30_SVAR2";
			public const string Tara = "DO30_TARA";
			public const string Um1 = "DO30_UM1";
			public const string Um2 = "DO30_UM2";
			public const string Umcapac = "DO30_UMCAPAC";
			public const string Umcf = "DO30_UMCF";
			public const string Umpeso = "DO30_UMPESO";
			public const string Umvolume = "DO30_UMVOLUME";
			public const string Vallib1 = "DO30_VALLIB1";
			public const string Vallib2 = "DO30_VALLIB2";
			public const string Vallib3 = "DO30_VALLIB3";
			public const string Vallib4 = "DO30_VALLIB4";
			public const string ValutaCg08 = "DO30_VALUTA_CG08";
			/// <summary>
			/// The last column constant; its position in the alphabetical order matches the end of
			/// the field list.
			/// </summary>
			public const string Volume = "DO30_VOLUME";
		}
    #endregion
	}

}
#pragma warning restore 1591
