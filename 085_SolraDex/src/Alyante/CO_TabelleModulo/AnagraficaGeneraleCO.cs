#pragma warning disable 1591
#pragma warning disable 618

using System.Linq;

namespace SolraDex.Alyante.CO_TabelleModulo {
	
	
	/// <summary>
	/// There are no comments for AnagraficaGeneraleCO in the schema.
	/// </summary>
	[global::System.Runtime.Serialization.KnownType(typeof(global::SolraDex.Alyante.CO_TabelleModulo.TipologiaIndirizzoCOSet))]
	[global::System.Runtime.Serialization.DataContract(IsReference=true)]
	[global::System.ComponentModel.DataAnnotations.MetadataType(typeof(AnagraficaGeneraleCO_Validations))]
	public class AnagraficaGeneraleCO : global::SolraDex.AlyCE.DomainModel.BaseOriginalValueTrackingEntity, global::SolraDex.AlyCE.DomainModel.IEntityWithTypedKey<global::SolraDex.Alyante.CO_TabelleModulo.AnagraficaGeneraleCO.AnagraficaGeneraleCOKey>, global::SolraDex.AlyCE.DomainModel.IWithExtensionRoot {
		
		#region Private fields
		
		private string _alias;
		private long? _auidAu04;
		private string _cap;
		private string _capcor;
		private string _capfisc;
		private string _cellnum;
		private global::System.Guid _cg16Guid;
		private string _citta;
		private string _cittacor;
		private string _cittafisc;
		private string _codfiscale;
		private int _codice;
		private decimal? _codiceCg07;
		private string _codiceCg15;
		private decimal? _codiceCgc0;
		private decimal? _codicecorCg07;
		private string _codiceident;
		private int? _codrichiamo;
		private string _cognome;
		private string _comanaCg01;
		private string _comfisCg01;
		private string _comnascita;
		private string _comnascitaCg01;
		private global::System.DateTime? _datacerved;
		private global::System.DateTime? _datanascita;
		private global::System.DateTime? _datavalid;
		private global::System.DateTime? _dtfinepec;
		private global::System.DateTime? _dtiniziopec;
		private string _emailPec;
		private string _faxnum;
		private decimal _flgAnagval;
		private byte _flgFattpa;
		private decimal _flgNoblacklist;
		private decimal _flgOmonimo;
		private decimal _flgPrsfis;
		private decimal? _idmediaCg99;
		private decimal _indaggcf;
		private byte _indelenchimov3000;
		private string _indemail;
		private string _indFiscale;
		private string _indFiscaleEX;
		private decimal _indgestlottofe;
		private string _indirCor;
		private string _indirCorEX;
		private string _indirizzoCO;
		/// <summary>
		/// These five address fields are overwritten by their getters on every read. A value stored
		/// in them directly does not survive the next read of the property.
		/// </summary>
		private global::SolraDex.Alyante.CO_TabelleModulo.IndirizzoCO _indirizzoCorrispondenza;
		private string _indirizzoEX;
		private global::SolraDex.Alyante.CO_TabelleModulo.IndirizzoCO _indirizzoLegale;
		private global::SolraDex.Alyante.CO_TabelleModulo.IndirizzoCO _indirizzoResidenza;
		private global::SolraDex.Alyante.CO_TabelleModulo.IndirizzoCO _indirizzoResidenzaEstera;
		private global::SolraDex.Alyante.CO_TabelleModulo.IndirizzoCO _indirizzoSede;
		private decimal _indsoggrit;
		private string _indweb;
		private global::System.DateTime? _lastchange;
		private string _nome;
		private string _partiva;
		private string _partivaEst;
		private string _prov;
		private string _provcor;
		private string _provfisc;
		private string _provnascita;
		private string _ragSoAnag;
		private string _ragsoanagex;
		private string _ragsocor;
		private string _ragsocorex;
		private string _ragsofisc;
		private string _ragsofiscex;
		private int? _rapazestCg16;
		private decimal _sesso;
		private string _statofed;
		private string _statofedfisc;
		private decimal? _statofiscCg07;
		private decimal? _statonascitaCg07;
		private string _tel1num;
		private string _tel2num;
		private global::SolraDex.Alyante.CO_Extendibility.AttributiEstesiValoriCO _attributiEstesi;
		private global::SolraDex.Alyante.CO_TabelleModulo.IndirizzoCOSet _indirizzi;
		private global::SolraDex.Alyante.CO_TabelleModulo.AnagraficaGeneraleCO _anagraficaSostitutiva;
		private global::SolraDex.Alyante.CO_TabelleModulo.ComuneCO _comuneCO;
		private global::SolraDex.Alyante.CO_TabelleModulo.StatoEsteroCO _statoEsteroCO;
		
		#endregion Private fields
		
		/// <summary>
		/// The entity's name, under which the history configuration names its fields.
		/// </summary>
		public const string ElementName = "AnagraficaGeneraleCO";
		
		#region Construction and initialization
		
		/// <summary>
		/// Initializes a new instance of class <see cref="AnagraficaGeneraleCO"/>
		/// starting from readonly type.
		/// </summary>
		/// <param name="anagStoReadOnly"> readonly type starting from <see cref="VAnagraficaGeneraleCO"/></param>
		public AnagraficaGeneraleCO(VAnagraficaGeneraleCO anagStoReadOnly) : 
				this() {
			// Builds a reduced record from the read-only view: code, address text and name, plus
			// one address. Every other field keeps the defaults set by this(), including a freshly
			// generated Cg16Guid.
			this.Codice = anagStoReadOnly.Codice;
			// Runs before the address below is added to Indirizzi, so the mirroring in this setter
			// cannot reach that address.
			this.IndirizzoCO = anagStoReadOnly.IndirizzoCO;
			this.RagSoAnag = anagStoReadOnly.RagSoAnag;
			// The street is copied into a new address with no typologies set here. The typed
			// address getters match only by typology, so this address is reachable through
			// Indirizzi but not through IndirizzoSede and the others.
			IndirizzoCO ind = this.Indirizzi.CreateNewEntity();
			ind.Via = anagStoReadOnly.IndirizzoCO;
			this.Indirizzi.Add(ind);
		}
		
		/// <summary>
		/// Initializes a new instance of class <see cref="AnagraficaGeneraleCO"/>
		/// starting from stored anag.
		/// </summary>
		/// <param name="anagSto"> <see cref="AnagGenStoricoCO"/></param>
		public AnagraficaGeneraleCO(AnagGenStoricoCO anagSto) : 
				this() {
			// Builds a record from a stored XML snapshot. Only the code, the main address text and
			// the addresses' street text are restored; every other field keeps the defaults from
			// this().
			System.Xml.XmlDocument xmldoc = new System.Xml.XmlDocument();
			// A null resolver stops the loader from fetching external DTDs or entities named in
			// the stored text.
			xmldoc.XmlResolver = null;
			this.Codice = anagSto.CG1LCodice ;
			// Malformed text throws XmlException, and construction fails even though Codice has
			// already been set.
			xmldoc.LoadXml(anagSto.CG1LXMLDATA);
			System.Xml.XmlNamespaceManager ns = new System.Xml.XmlNamespaceManager(xmldoc.NameTable);
			// The prefix is registered, but the queries below use unprefixed names. In XPath 1.0
			// these match only elements in no namespace, so elements placed in this namespace
			// would not be found.
			ns.AddNamespace("jalvotro", "urn:jalvotro-schema");
			System.Xml.XmlNode root = xmldoc.DocumentElement;
			// CG16_INDIRIZZO is required. If it is missing, SelectSingleNode returns null and
			// InnerText throws NullReferenceException. The addresses are added only after this
			// assignment, so its mirroring does not reach them.
			this.IndirizzoCO = root.SelectSingleNode("CG16_INDIRIZZO", ns).InnerText;
			// Indirizzi is required in the same way: a missing element makes the next line throw
			// NullReferenceException. An Indirizzi element with no children yields a record with
			// no addresses.
			System.Xml.XmlNode indirizziNode = root.SelectSingleNode("Indirizzi", ns);
			System.Xml.XmlNodeList indir = indirizziNode.SelectNodes("Indirizzo");
			foreach (System.Xml.XmlNode ind in indir) {
			            IndirizzoCO indir_ = this.Indirizzi.CreateNewEntity();
			            // Each Indirizzo element must have a CG1J_INDIRIZZOEX child, or InnerText
			            // throws. Addresses are added in document order and without typologies, so
			            // the typed getters do not return them.
			            indir_.Via = ind.SelectSingleNode("CG1J_INDIRIZZOEX").InnerText;
			            this.Indirizzi.Add(indir_);
			}
		}
		
		/// <summary>
		/// Static constructor to set TypeDescription to support validations override.
		/// </summary>
		static AnagraficaGeneraleCO() {
			// Registers the validations class with TypeDescriptor as metadata for this type.
			// Attribute lookups that go through TypeDescriptor, such as DataAnnotations
			// validation, then see the attributes declared there as well as those declared here.
			// The static constructor runs once, before the first instance or static member is
			// used.
			global::System.ComponentModel.TypeDescriptor.AddProviderTransparent(
				new global::System.ComponentModel.DataAnnotations.AssociatedMetadataTypeTypeDescriptionProvider(typeof(AnagraficaGeneraleCO), typeof(AnagraficaGeneraleCO_Validations)), typeof(AnagraficaGeneraleCO));
		}
		
		/// <summary>
		/// Initializes a new instance of class <see cref="AnagraficaGeneraleCO"/>.
		/// </summary>
		public AnagraficaGeneraleCO() {
			// Goes through the Indirizzi setter so that the set is registered with
			// AddChildrenCollection. It runs before PartialConstructor, so the set already exists
			// when any later step adds addresses.
			this.Indirizzi = new global::SolraDex.Alyante.CO_TabelleModulo.IndirizzoCOSet(this);
			PartialConstructor();
		}
		
		private void PartialConstructor() {
			// Every new instance gets its own GUID. Attaching AttributiEstesi later replaces it
			// with the extension's Co5lGuid.
			this.Cg16Guid = global::System.Guid.NewGuid();
		}
		
		#endregion Construction and initialization
		
		#region Public properties
		
		/// <summary>
		/// Gets or sets data for Alias property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(30)]
		public string Alias {
			get {
				return this._alias;
			}
			set {
				// Every setter in this class follows the same pattern. An equal value raises no
				// events. PropertyChanging fires while the field still holds the old value, and
				// PropertyChanged fires after the assignment.
				if ((object.Equals(value, this._alias) == false)) {
					this.OnPropertyChanging("Alias");
					// The setter stores text of any length. The MaxTextLength(30) limit is applied
					// only through validation, and the same holds for every other length limit in
					// this class.
					this._alias = value;
					this.OnPropertyChanged("Alias");
				}
			}
		}
		
		/// <summary>
		/// Gets or sets data for AuidAu04 property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		public long? AuidAu04 {
			get {
				return this._auidAu04;
			}
			set {
				if ((object.Equals(value, this._auidAu04) == false)) {
					this.OnPropertyChanging("AuidAu04");
					this._auidAu04 = value;
					this.OnPropertyChanged("AuidAu04");
				}
			}
		}
		
		/// <summary>
		/// Gets or sets data for Cap property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(10)]
		public string Cap {
			get {
				return this._cap;
			}
			set {
				if ((object.Equals(value, this._cap) == false)) {
					this.OnPropertyChanging("Cap");
					this._cap = value;
					this.OnPropertyChanged("Cap");
				}
			}
		}
		
		/// <summary>
		/// Gets or sets data for Capcor property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(10)]
		public string Capcor {
			get {
				return this._capcor;
			}
			set {
				if ((object.Equals(value, this._capcor) == false)) {
					this.OnPropertyChanging("Capcor");
					this._capcor = value;
					this.OnPropertyChanged("Capcor");
				}
			}
		}
		
		/// <summary>
		/// Gets or sets data for Capfisc property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(10)]
		public string Capfisc {
			get {
				return this._capfisc;
			}
			set {
				if ((object.Equals(value, this._capfisc) == false)) {
					this.OnPropertyChanging("Capfisc");
					this._capfisc = value;
					this.OnPropertyChanged("Capfisc");
				}
			}
		}
		
		/// <summary>
		/// Gets or sets data for Cellnum property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(24)]
		public string Cellnum {
			get {
				return this._cellnum;
			}
			set {
				if ((object.Equals(value, this._cellnum) == false)) {
					this.OnPropertyChanging("Cellnum");
					this._cellnum = value;
					this.OnPropertyChanged("Cellnum");
				}
			}
		}
		
		/// <summary>
		/// Gets or sets data for Cg16Guid property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.Validations.Mandatory()]
		public global::System.Guid Cg16Guid {
			get {
				return this._cg16Guid;
			}
			set {
				// Attaching AttributiEstesi also writes this value, so the GUID follows the
				// extension whenever one is attached.
				if ((object.Equals(value, this._cg16Guid) == false)) {
					this.OnPropertyChanging("Cg16Guid");
					this._cg16Guid = value;
					this.OnPropertyChanged("Cg16Guid");
				}
			}
		}
		
		/// <summary>
		/// Gets or sets data for Citta property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(40)]
		public string Citta {
			get {
				return this._citta;
			}
			set {
				if ((object.Equals(value, this._citta) == false)) {
					this.OnPropertyChanging("Citta");
					this._citta = value;
					this.OnPropertyChanged("Citta");
				}
			}
		}
		
		/// <summary>
		/// Gets or sets data for Cittacor property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(40)]
		public string Cittacor {
			get {
				return this._cittacor;
			}
			set {
				if ((object.Equals(value, this._cittacor) == false)) {
					this.OnPropertyChanging("Cittacor");
					this._cittacor = value;
					this.OnPropertyChanged("Cittacor");
				}
			}
		}
		
		/// <summary>
		/// Gets or sets data for Cittafisc property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(40)]
		public string Cittafisc {
			get {
				return this._cittafisc;
			}
			set {
				if ((object.Equals(value, this._cittafisc) == false)) {
					this.OnPropertyChanging("Cittafisc");
					this._cittafisc = value;
					this.OnPropertyChanged("Cittafisc");
				}
			}
		}
		
		/// <summary>
		/// Gets or sets data for Codfiscale property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(20)]
		public string Codfiscale {
			get {
				return this._codfiscale;
			}
			set {
				if ((object.Equals(value, this._codfiscale) == false)) {
					this.OnPropertyChanging("Codfiscale");
					this._codfiscale = value;
					this.OnPropertyChanged("Codfiscale");
				}
			}
		}
		
		/// <summary>
		/// Gets or sets data for Codice property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.Validations.Mandatory()]
		[global::SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(10, 0)]
		public int Codice {
			get {
				return this._codice;
			}
			set {
				// Codice is the record's identity: the typed key, Equals and GetHashCode all read
				// it. WellFormedNumber(10, 0) permits ten digits, but an int cannot go above
				// 2,147,483,647.
				if ((object.Equals(value, this._codice) == false)) {
					this.OnPropertyChanging("Codice");
					this._codice = value;
					this.OnPropertyChanged("Codice");
				}
			}
		}
		
		/// <summary>
		/// Gets or sets data for CodiceCg07 property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(4, 0)]
		internal decimal? CodiceCg07 {
			get {
				return this._codiceCg07;
			}
			// The setter is private. Apart from deserialization, only the StatoEsteroCO setter
			// writes this value, which keeps the key and the relation in step.
			private set {
				if ((object.Equals(value, this._codiceCg07) == false)) {
					this.OnPropertyChanging("CodiceCg07");
					this._codiceCg07 = value;
					this.OnPropertyChanged("CodiceCg07");
				}
			}
		}
		
		/// <summary>
		/// Gets or sets data for CodiceCg15 property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(4)]
		public string CodiceCg15 {
			get {
				return this._codiceCg15;
			}
			set {
				if ((object.Equals(value, this._codiceCg15) == false)) {
					this.OnPropertyChanging("CodiceCg15");
					this._codiceCg15 = value;
					this.OnPropertyChanged("CodiceCg15");
				}
			}
		}
		
		/// <summary>
		/// Gets or sets data for CodiceCgc0 property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(4, 0)]
		public decimal? CodiceCgc0 {
			get {
				return this._codiceCgc0;
			}
			set {
				if ((object.Equals(value, this._codiceCgc0) == false)) {
					this.OnPropertyChanging("CodiceCgc0");
					this._codiceCgc0 = value;
					this.OnPropertyChanged("CodiceCgc0");
				}
			}
		}
		
		/// <summary>
		/// Gets or sets data for CodicecorCg07 property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(4, 0)]
		public decimal? CodicecorCg07 {
			get {
				return this._codicecorCg07;
			}
			set {
				if ((object.Equals(value, this._codicecorCg07) == false)) {
					this.OnPropertyChanging("CodicecorCg07");
					this._codicecorCg07 = value;
					this.OnPropertyChanged("CodicecorCg07");
				}
			}
		}
		
		/// <summary>
		/// Gets or sets data for Codiceident property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(10)]
		public string Codiceident {
			get {
				return this._codiceident;
			}
			set {
				if ((object.Equals(value, this._codiceident) == false)) {
					this.OnPropertyChanging("Codiceident");
					this._codiceident = value;
					this.OnPropertyChanged("Codiceident");
				}
			}
		}
		
		/// <summary>
		/// Gets or sets data for Codrichiamo property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(10, 0)]
		internal int? Codrichiamo {
			get {
				return this._codrichiamo;
			}
			// The setter is private. Apart from deserialization, only the AnagraficaSostitutiva
			// setter writes this value, so it always follows the substitute record's Codice.
			private set {
				if ((object.Equals(value, this._codrichiamo) == false)) {
					this.OnPropertyChanging("Codrichiamo");
					this._codrichiamo = value;
					this.OnPropertyChanged("Codrichiamo");
				}
			}
		}
		
		/// <summary>
		/// Gets or sets data for Cognome property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(40)]
		public string Cognome {
			get {
				return this._cognome;
			}
			set {
				if ((object.Equals(value, this._cognome) == false)) {
					this.OnPropertyChanging("Cognome");
					this._cognome = value;
					this.OnPropertyChanged("Cognome");
				}
			}
		}
		
		/// <summary>
		/// Gets or sets data for ComanaCg01 property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(4)]
		internal string ComanaCg01 {
			get {
				return this._comanaCg01;
			}
			// The setter is private. Apart from deserialization, only the ComuneCO setter writes
			// this value, so it always follows the municipality's Codice.
			private set {
				if ((object.Equals(value, this._comanaCg01) == false)) {
					this.OnPropertyChanging("ComanaCg01");
					this._comanaCg01 = value;
					this.OnPropertyChanged("ComanaCg01");
				}
			}
		}
		
		/// <summary>
		/// Gets or sets data for ComfisCg01 property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(4)]
		public string ComfisCg01 {
			get {
				return this._comfisCg01;
			}
			set {
				if ((object.Equals(value, this._comfisCg01) == false)) {
					this.OnPropertyChanging("ComfisCg01");
					this._comfisCg01 = value;
					this.OnPropertyChanged("ComfisCg01");
				}
			}
		}
		
		/// <summary>
		/// Gets or sets data for Comnascita property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(40)]
		public string Comnascita {
			get {
				return this._comnascita;
			}
			set {
				if ((object.Equals(value, this._comnascita) == false)) {
					this.OnPropertyChanging("Comnascita");
					this._comnascita = value;
					this.OnPropertyChanged("Comnascita");
				}
			}
		}
		
		/// <summary>
		/// Gets or sets data for ComnascitaCg01 property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(4)]
		public string ComnascitaCg01 {
			get {
				return this._comnascitaCg01;
			}
			set {
				if ((object.Equals(value, this._comnascitaCg01) == false)) {
					this.OnPropertyChanging("ComnascitaCg01");
					this._comnascitaCg01 = value;
					this.OnPropertyChanged("ComnascitaCg01");
				}
			}
		}
		
		/// <summary>
		/// Gets or sets data for Datacerved property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		public global::System.DateTime? Datacerved {
			get {
				return this._datacerved;
			}
			set {
				if ((object.Equals(value, this._datacerved) == false)) {
					this.OnPropertyChanging("Datacerved");
					this._datacerved = value;
					this.OnPropertyChanged("Datacerved");
				}
			}
		}
		
		/// <summary>
		/// Gets or sets data for Datanascita property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		public global::System.DateTime? Datanascita {
			get {
				return this._datanascita;
			}
			set {
				if ((object.Equals(value, this._datanascita) == false)) {
					this.OnPropertyChanging("Datanascita");
					this._datanascita = value;
					this.OnPropertyChanged("Datanascita");
				}
			}
		}
		
		/// <summary>
		/// Gets or sets data for Datavalid property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		public global::System.DateTime? Datavalid {
			get {
				return this._datavalid;
			}
			set {
				if ((object.Equals(value, this._datavalid) == false)) {
					this.OnPropertyChanging("Datavalid");
					this._datavalid = value;
					this.OnPropertyChanged("Datavalid");
				}
			}
		}
		
		/// <summary>
		/// Gets or sets data for Dtfinepec property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		public global::System.DateTime? Dtfinepec {
			get {
				return this._dtfinepec;
			}
			set {
				if ((object.Equals(value, this._dtfinepec) == false)) {
					this.OnPropertyChanging("Dtfinepec");
					this._dtfinepec = value;
					this.OnPropertyChanged("Dtfinepec");
				}
			}
		}
		
		/// <summary>
		/// Gets or sets data for Dtiniziopec property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		public global::System.DateTime? Dtiniziopec {
			get {
				return this._dtiniziopec;
			}
			set {
				if ((object.Equals(value, this._dtiniziopec) == false)) {
					this.OnPropertyChanging("Dtiniziopec");
					this._dtiniziopec = value;
					this.OnPropertyChanged("Dtiniziopec");
				}
			}
		}
		
		/// <summary>
		/// Gets or sets data for EmailPec property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(128)]
		public string EmailPec {
			get {
				return this._emailPec;
			}
			set {
				if ((object.Equals(value, this._emailPec) == false)) {
					this.OnPropertyChanging("EmailPec");
					this._emailPec = value;
					this.OnPropertyChanged("EmailPec");
				}
			}
		}
		
		/// <summary>
		/// Gets or sets data for Faxnum property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(24)]
		public string Faxnum {
			get {
				return this._faxnum;
			}
			set {
				if ((object.Equals(value, this._faxnum) == false)) {
					this.OnPropertyChanging("Faxnum");
					this._faxnum = value;
					this.OnPropertyChanged("Faxnum");
				}
			}
		}
		
		/// <summary>
		/// Gets or sets data for FlgAnagval property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.Validations.Mandatory()]
		[global::SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(1, 0)]
		public decimal FlgAnagval {
			get {
				return this._flgAnagval;
			}
			set {
				if ((object.Equals(value, this._flgAnagval) == false)) {
					this.OnPropertyChanging("FlgAnagval");
					this._flgAnagval = value;
					this.OnPropertyChanged("FlgAnagval");
				}
			}
		}
		
		/// <summary>
		/// Gets or sets data for FlgFattpa property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.Validations.Mandatory()]
		public byte FlgFattpa {
			get {
				return this._flgFattpa;
			}
			set {
				if ((object.Equals(value, this._flgFattpa) == false)) {
					this.OnPropertyChanging("FlgFattpa");
					this._flgFattpa = value;
					this.OnPropertyChanged("FlgFattpa");
				}
			}
		}
		
		/// <summary>
		/// Gets or sets data for FlgNoblacklist property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.Validations.Mandatory()]
		[global::SolraDex.AlyCE.DomainModel.Validations.Flag()]
		public decimal FlgNoblacklist {
			get {
				return this._flgNoblacklist;
			}
			set {
				if ((object.Equals(value, this._flgNoblacklist) == false)) {
					this.OnPropertyChanging("FlgNoblacklist");
					this._flgNoblacklist = value;
					this.OnPropertyChanged("FlgNoblacklist");
				}
			}
		}
		
		/// <summary>
		/// Gets or sets data for FlgOmonimo property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.Validations.Mandatory()]
		[global::SolraDex.AlyCE.DomainModel.Validations.Flag()]
		public decimal FlgOmonimo {
			get {
				return this._flgOmonimo;
			}
			set {
				if ((object.Equals(value, this._flgOmonimo) == false)) {
					this.OnPropertyChanging("FlgOmonimo");
					this._flgOmonimo = value;
					this.OnPropertyChanged("FlgOmonimo");
				}
			}
		}
		
		/// <summary>
		/// Gets or sets data for FlgPrsfis property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.Validations.Mandatory()]
		[global::SolraDex.AlyCE.DomainModel.Validations.Flag()]
		public decimal FlgPrsfis {
			get {
				return this._flgPrsfis;
			}
			set {
				if ((object.Equals(value, this._flgPrsfis) == false)) {
					this.OnPropertyChanging("FlgPrsfis");
					this._flgPrsfis = value;
					this.OnPropertyChanged("FlgPrsfis");
				}
			}
		}
		
		/// <summary>
		/// Gets or sets data for IdmediaCg99 property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(12, 0)]
		public decimal? IdmediaCg99 {
			get {
				return this._idmediaCg99;
			}
			set {
				if ((object.Equals(value, this._idmediaCg99) == false)) {
					this.OnPropertyChanging("IdmediaCg99");
					this._idmediaCg99 = value;
					this.OnPropertyChanged("IdmediaCg99");
				}
			}
		}
		
		/// <summary>
		/// Gets or sets data for Indaggcf property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.Validations.Mandatory()]
		[global::SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(2, 0)]
		public decimal Indaggcf {
			get {
				return this._indaggcf;
			}
			set {
				if ((object.Equals(value, this._indaggcf) == false)) {
					this.OnPropertyChanging("Indaggcf");
					this._indaggcf = value;
					this.OnPropertyChanged("Indaggcf");
				}
			}
		}
		
		/// <summary>
		/// Gets or sets data for Indelenchimov3000 property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.Validations.Mandatory()]
		public byte Indelenchimov3000 {
			get {
				return this._indelenchimov3000;
			}
			set {
				if ((object.Equals(value, this._indelenchimov3000) == false)) {
					this.OnPropertyChanging("Indelenchimov3000");
					this._indelenchimov3000 = value;
					this.OnPropertyChanged("Indelenchimov3000");
				}
			}
		}
		
		/// <summary>
		/// Gets or sets data for Indemail property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(128)]
		public string Indemail {
			get {
				return this._indemail;
			}
			set {
				if ((object.Equals(value, this._indemail) == false)) {
					this.OnPropertyChanging("Indemail");
					this._indemail = value;
					this.OnPropertyChanged("Indemail");
				}
			}
		}
		
		/// <summary>
		/// Copies the new IndFiscale text into the Via of the first address whose typologies
		/// include 4. When no such address exists, only the scalar changes. Edits made later to
		/// that address's Via are not copied back into IndFiscale.
		/// </summary>
		private void PostSet_IndFiscale(string value) {
			var indirFiscale = this.Indirizzi.FirstOrDefault(i => i.TipologieIndirizzi != null && i.TipologieIndirizzi.Any(x => x.Tipo == 4));
				if (indirFiscale != null) indirFiscale.Via = value;
		}
		
		/// <summary>
		/// Gets or sets data for IndFiscale property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(40)]
		public string IndFiscale {
			get {
				return this._indFiscale;
			}
			set {
				if ((object.Equals(value, this._indFiscale) == false)) {
					this.OnPropertyChanging("IndFiscale");
					this._indFiscale = value;
					// Runs after the field is set and before PropertyChanged. Listeners therefore
					// see the scalar and the address already in step.
					PostSet_IndFiscale(value);
					this.OnPropertyChanged("IndFiscale");
				}
			}
		}
		
		/// <summary>
		/// Gets or sets data for IndFiscaleEX property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(40)]
		public string IndFiscaleEX {
			get {
				return this._indFiscaleEX;
			}
			set {
				if ((object.Equals(value, this._indFiscaleEX) == false)) {
					this.OnPropertyChanging("IndFiscaleEX");
					this._indFiscaleEX = value;
					this.OnPropertyChanged("IndFiscaleEX");
				}
			}
		}
		
		/// <summary>
		/// Gets or sets data for Indgestlottofe property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.Validations.Mandatory()]
		[global::SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(2, 0)]
		public decimal Indgestlottofe {
			get {
				return this._indgestlottofe;
			}
			set {
				if ((object.Equals(value, this._indgestlottofe) == false)) {
					this.OnPropertyChanging("Indgestlottofe");
					this._indgestlottofe = value;
					this.OnPropertyChanged("Indgestlottofe");
				}
			}
		}
		
		/// <summary>
		/// Copies IndirCor into the first address typed 3, the one IndirizzoCorrispondenza returns.
		/// With no such address, only the scalar changes.
		/// </summary>
		private void PostSet_IndirCor(string value) {
			var indirCor = this.Indirizzi.FirstOrDefault(i => i.TipologieIndirizzi != null && i.TipologieIndirizzi.Any(x => x.Tipo == 3));
				if (indirCor != null) indirCor.Via = value;
		}
		
		/// <summary>
		/// Gets or sets data for IndirCor property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(40)]
		public string IndirCor {
			get {
				return this._indirCor;
			}
			set {
				if ((object.Equals(value, this._indirCor) == false)) {
					this.OnPropertyChanging("IndirCor");
					this._indirCor = value;
					PostSet_IndirCor(value);
					this.OnPropertyChanged("IndirCor");
				}
			}
		}
		
		/// <summary>
		/// Gets or sets data for IndirCorEX property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(40)]
		public string IndirCorEX {
			get {
				return this._indirCorEX;
			}
			set {
				if ((object.Equals(value, this._indirCorEX) == false)) {
					this.OnPropertyChanging("IndirCorEX");
					this._indirCorEX = value;
					this.OnPropertyChanged("IndirCorEX");
				}
			}
		}
		
		/// <summary>
		/// Copies IndirizzoCO into the first address typed 2, the one IndirizzoResidenza returns,
		/// not the type-1 address IndirizzoSede returns. With no such address, only the scalar
		/// changes.
		/// </summary>
		private void PostSet_IndirizzoCO(string value) {
			var indirizzoCO = this.Indirizzi.FirstOrDefault(i => i.TipologieIndirizzi != null && i.TipologieIndirizzi.Any(x => x.Tipo == 2));
				if (indirizzoCO != null) indirizzoCO.Via = value;
		}
		
		/// <summary>
		/// Gets or sets data for IndirizzoCO property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(40)]
		public string IndirizzoCO {
			get {
				return this._indirizzoCO;
			}
			set {
				if ((object.Equals(value, this._indirizzoCO) == false)) {
					this.OnPropertyChanging("IndirizzoCO");
					this._indirizzoCO = value;
					// Addresses added after this assignment are not updated by it. Constructors
					// that set IndirizzoCO before adding addresses leave those addresses to carry
					// their own Via.
					PostSet_IndirizzoCO(value);
					this.OnPropertyChanged("IndirizzoCO");
				}
			}
		}
		
		/// <summary>
		/// Tipo 3 is the correspondence address. This is the same code that IndirCor mirrors into,
		/// so a change to IndirCor shows up in this address's Via.
		/// </summary>
		private void PreGet_IndirizzoCorrispondenza(ref global::SolraDex.Alyante.CO_TabelleModulo.IndirizzoCO value) {
			value = this.Indirizzi.FirstOrDefault(i => i.TipologieIndirizzi != null && i.TipologieIndirizzi.Any(x => x.Tipo == 3));
		}
		/// <summary>
		/// Gets indirizzo Corrispondenza.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		public global::SolraDex.Alyante.CO_TabelleModulo.IndirizzoCO IndirizzoCorrispondenza {
			get {
				PreGet_IndirizzoCorrispondenza(ref this._indirizzoCorrispondenza);
				return this._indirizzoCorrispondenza;
			}
			private set {
				if ((object.Equals(value, this._indirizzoCorrispondenza) == false)) {
					this.OnPropertyChanging("IndirizzoCorrispondenza");
					this._indirizzoCorrispondenza = value;
					this.OnPropertyChanged("IndirizzoCorrispondenza");
				}
			}
		}
		
		/// <summary>
		/// Gets or sets data for IndirizzoEX property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(40)]
		public string IndirizzoEX {
			get {
				return this._indirizzoEX;
			}
			set {
				if ((object.Equals(value, this._indirizzoEX) == false)) {
					this.OnPropertyChanging("IndirizzoEX");
					this._indirizzoEX = value;
					this.OnPropertyChanged("IndirizzoEX");
				}
			}
		}
		
		/// <summary>
		/// Tipo 4 is the legal address. This is the same code that IndFiscale mirrors into, so this
		/// address and the fiscal address text share one address entry.
		/// </summary>
		private void PreGet_IndirizzoLegale(ref global::SolraDex.Alyante.CO_TabelleModulo.IndirizzoCO value) {
			value = this.Indirizzi.FirstOrDefault(i => i.TipologieIndirizzi != null && i.TipologieIndirizzi.Any(x => x.Tipo == 4));
		}
		/// <summary>
		/// Gets indirizzo Legale.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		public global::SolraDex.Alyante.CO_TabelleModulo.IndirizzoCO IndirizzoLegale {
			get {
				PreGet_IndirizzoLegale(ref this._indirizzoLegale);
				return this._indirizzoLegale;
			}
			private set {
				if ((object.Equals(value, this._indirizzoLegale) == false)) {
					this.OnPropertyChanging("IndirizzoLegale");
					this._indirizzoLegale = value;
					this.OnPropertyChanged("IndirizzoLegale");
				}
			}
		}
		
		/// <summary>
		/// Tipo 2 is the residence address. This is the same code that IndirizzoCO mirrors into,
		/// rather than the type-1 head-office address.
		/// </summary>
		private void PreGet_IndirizzoResidenza(ref global::SolraDex.Alyante.CO_TabelleModulo.IndirizzoCO value) {
			value = this.Indirizzi.FirstOrDefault(i => i.TipologieIndirizzi != null && i.TipologieIndirizzi.Any(x => x.Tipo == 2));
		}
		/// <summary>
		/// Gets indirizzo di Residenza.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		public global::SolraDex.Alyante.CO_TabelleModulo.IndirizzoCO IndirizzoResidenza {
			get {
				PreGet_IndirizzoResidenza(ref this._indirizzoResidenza);
				return this._indirizzoResidenza;
			}
			private set {
				if ((object.Equals(value, this._indirizzoResidenza) == false)) {
					this.OnPropertyChanging("IndirizzoResidenza");
					this._indirizzoResidenza = value;
					this.OnPropertyChanged("IndirizzoResidenza");
				}
			}
		}
		
		/// <summary>
		/// Tipo 5 is the foreign residence address. No scalar property mirrors into it, so its Via
		/// changes only through the address itself.
		/// </summary>
		private void PreGet_IndirizzoResidenzaEstera(ref global::SolraDex.Alyante.CO_TabelleModulo.IndirizzoCO value) {
			value = this.Indirizzi.FirstOrDefault(i => i.TipologieIndirizzi != null && i.TipologieIndirizzi.Any(x => x.Tipo == 5));
		}
		/// <summary>
		/// Gets data for IndirizzoResidenzaEstera property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		public global::SolraDex.Alyante.CO_TabelleModulo.IndirizzoCO IndirizzoResidenzaEstera {
			get {
				PreGet_IndirizzoResidenzaEstera(ref this._indirizzoResidenzaEstera);
				return this._indirizzoResidenzaEstera;
			}
			private set {
				if ((object.Equals(value, this._indirizzoResidenzaEstera) == false)) {
					this.OnPropertyChanging("IndirizzoResidenzaEstera");
					this._indirizzoResidenzaEstera = value;
					this.OnPropertyChanged("IndirizzoResidenzaEstera");
				}
			}
		}
		
		private void PreGet_IndirizzoSede(ref global::SolraDex.Alyante.CO_TabelleModulo.IndirizzoCO value) {
			// Tipo 1 is the head-office address. The lookup runs on every read and takes the first
			// address whose typologies include that code. Addresses with null TipologieIndirizzi
			// never match. When several addresses share the code, only the first in set order is
			// returned. IndirizzoSede is Mandatory, so a record with no type-1 address reads null
			// here and fails that check.
			value = this.Indirizzi.FirstOrDefault(i => i.TipologieIndirizzi != null && i.TipologieIndirizzi.Any(x => x.Tipo == 1));
		}
		/// <summary>
		/// Gets indirizzo di sede.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.Validations.Mandatory()]
		public global::SolraDex.Alyante.CO_TabelleModulo.IndirizzoCO IndirizzoSede {
			get {
				// The getter writes the backing field directly through ref. Reading therefore
				// never raises change events, and the field only caches the last lookup.
				PreGet_IndirizzoSede(ref this._indirizzoSede);
				return this._indirizzoSede;
			}
			private set {
				if ((object.Equals(value, this._indirizzoSede) == false)) {
					this.OnPropertyChanging("IndirizzoSede");
					this._indirizzoSede = value;
					this.OnPropertyChanged("IndirizzoSede");
				}
			}
		}
		
		/// <summary>
		/// Gets or sets data for Indsoggrit property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.Validations.Mandatory()]
		[global::SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(2, 0)]
		public decimal Indsoggrit {
			get {
				return this._indsoggrit;
			}
			set {
				if ((object.Equals(value, this._indsoggrit) == false)) {
					this.OnPropertyChanging("Indsoggrit");
					this._indsoggrit = value;
					this.OnPropertyChanged("Indsoggrit");
				}
			}
		}
		
		/// <summary>
		/// Gets or sets data for Indweb property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(128)]
		public string Indweb {
			get {
				return this._indweb;
			}
			set {
				if ((object.Equals(value, this._indweb) == false)) {
					this.OnPropertyChanging("Indweb");
					this._indweb = value;
					this.OnPropertyChanged("Indweb");
				}
			}
		}
		
		/// <summary>
		/// Gets or sets data for Lastchange property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		public global::System.DateTime? Lastchange {
			get {
				return this._lastchange;
			}
			set {
				if ((object.Equals(value, this._lastchange) == false)) {
					this.OnPropertyChanging("Lastchange");
					this._lastchange = value;
					this.OnPropertyChanged("Lastchange");
				}
			}
		}
		
		/// <summary>
		/// Gets or sets data for Nome property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(20)]
		public string Nome {
			get {
				return this._nome;
			}
			set {
				if ((object.Equals(value, this._nome) == false)) {
					this.OnPropertyChanging("Nome");
					this._nome = value;
					this.OnPropertyChanged("Nome");
				}
			}
		}
		
		/// <summary>
		/// Gets or sets data for Partiva property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(12)]
		public string Partiva {
			get {
				return this._partiva;
			}
			set {
				if ((object.Equals(value, this._partiva) == false)) {
					this.OnPropertyChanging("Partiva");
					this._partiva = value;
					this.OnPropertyChanged("Partiva");
				}
			}
		}
		
		/// <summary>
		/// Gets or sets data for PartivaEst property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(20)]
		public string PartivaEst {
			get {
				return this._partivaEst;
			}
			set {
				if ((object.Equals(value, this._partivaEst) == false)) {
					this.OnPropertyChanging("PartivaEst");
					this._partivaEst = value;
					this.OnPropertyChanged("PartivaEst");
				}
			}
		}
		
		/// <summary>
		/// Gets or sets data for Prov property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(2)]
		public string Prov {
			get {
				return this._prov;
			}
			set {
				if ((object.Equals(value, this._prov) == false)) {
					this.OnPropertyChanging("Prov");
					this._prov = value;
					this.OnPropertyChanged("Prov");
				}
			}
		}
		
		/// <summary>
		/// Gets or sets data for Provcor property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(2)]
		public string Provcor {
			get {
				return this._provcor;
			}
			set {
				if ((object.Equals(value, this._provcor) == false)) {
					this.OnPropertyChanging("Provcor");
					this._provcor = value;
					this.OnPropertyChanged("Provcor");
				}
			}
		}
		
		/// <summary>
		/// Gets or sets data for Provfisc property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(2)]
		public string Provfisc {
			get {
				return this._provfisc;
			}
			set {
				if ((object.Equals(value, this._provfisc) == false)) {
					this.OnPropertyChanging("Provfisc");
					this._provfisc = value;
					this.OnPropertyChanged("Provfisc");
				}
			}
		}
		
		/// <summary>
		/// Gets or sets data for Provnascita property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(2)]
		public string Provnascita {
			get {
				return this._provnascita;
			}
			set {
				if ((object.Equals(value, this._provnascita) == false)) {
					this.OnPropertyChanging("Provnascita");
					this._provnascita = value;
					this.OnPropertyChanged("Provnascita");
				}
			}
		}
		
		/// <summary>
		/// Gets or sets data for RagSoAnag property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(60)]
		public string RagSoAnag {
			get {
				return this._ragSoAnag;
			}
			set {
				if ((object.Equals(value, this._ragSoAnag) == false)) {
					this.OnPropertyChanging("RagSoAnag");
					this._ragSoAnag = value;
					this.OnPropertyChanged("RagSoAnag");
				}
			}
		}
		
		/// <summary>
		/// Gets or sets data for Ragsoanagex property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(40)]
		public string Ragsoanagex {
			get {
				return this._ragsoanagex;
			}
			set {
				if ((object.Equals(value, this._ragsoanagex) == false)) {
					this.OnPropertyChanging("Ragsoanagex");
					this._ragsoanagex = value;
					this.OnPropertyChanged("Ragsoanagex");
				}
			}
		}
		
		/// <summary>
		/// Gets or sets data for Ragsocor property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(60)]
		public string Ragsocor {
			get {
				return this._ragsocor;
			}
			set {
				if ((object.Equals(value, this._ragsocor) == false)) {
					this.OnPropertyChanging("Ragsocor");
					this._ragsocor = value;
					this.OnPropertyChanged("Ragsocor");
				}
			}
		}
		
		/// <summary>
		/// Gets or sets data for Ragsocorex property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(40)]
		public string Ragsocorex {
			get {
				return this._ragsocorex;
			}
			set {
				if ((object.Equals(value, this._ragsocorex) == false)) {
					this.OnPropertyChanging("Ragsocorex");
					this._ragsocorex = value;
					this.OnPropertyChanged("Ragsocorex");
				}
			}
		}
		
		/// <summary>
		/// Gets or sets data for Ragsofisc property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(60)]
		public string Ragsofisc {
			get {
				return this._ragsofisc;
			}
			set {
				if ((object.Equals(value, this._ragsofisc) == false)) {
					this.OnPropertyChanging("Ragsofisc");
					this._ragsofisc = value;
					this.OnPropertyChanged("Ragsofisc");
				}
			}
		}
		
		/// <summary>
		/// Gets or sets data for Ragsofiscex property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(40)]
		public string Ragsofiscex {
			get {
				return this._ragsofiscex;
			}
			set {
				if ((object.Equals(value, this._ragsofiscex) == false)) {
					this.OnPropertyChanging("Ragsofiscex");
					this._ragsofiscex = value;
					this.OnPropertyChanged("Ragsofiscex");
				}
			}
		}
		
		/// <summary>
		/// Gets or sets data for RapazestCg16 property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(10, 0)]
		public int? RapazestCg16 {
			get {
				return this._rapazestCg16;
			}
			set {
				if ((object.Equals(value, this._rapazestCg16) == false)) {
					this.OnPropertyChanging("RapazestCg16");
					this._rapazestCg16 = value;
					this.OnPropertyChanged("RapazestCg16");
				}
			}
		}
		
		/// <summary>
		/// Gets or sets data for Sesso property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.Validations.Mandatory()]
		[global::SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(1, 0)]
		public decimal Sesso {
			get {
				return this._sesso;
			}
			set {
				if ((object.Equals(value, this._sesso) == false)) {
					this.OnPropertyChanging("Sesso");
					this._sesso = value;
					this.OnPropertyChanged("Sesso");
				}
			}
		}
		
		/// <summary>
		/// Gets or sets data for Statofed property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(100)]
		public string Statofed {
			get {
				return this._statofed;
			}
			set {
				if ((object.Equals(value, this._statofed) == false)) {
					this.OnPropertyChanging("Statofed");
					this._statofed = value;
					this.OnPropertyChanged("Statofed");
				}
			}
		}
		
		/// <summary>
		/// Gets or sets data for Statofedfisc property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(100)]
		public string Statofedfisc {
			get {
				return this._statofedfisc;
			}
			set {
				if ((object.Equals(value, this._statofedfisc) == false)) {
					this.OnPropertyChanging("Statofedfisc");
					this._statofedfisc = value;
					this.OnPropertyChanged("Statofedfisc");
				}
			}
		}
		
		/// <summary>
		/// Gets or sets data for StatofiscCg07 property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(4, 0)]
		public decimal? StatofiscCg07 {
			get {
				return this._statofiscCg07;
			}
			set {
				if ((object.Equals(value, this._statofiscCg07) == false)) {
					this.OnPropertyChanging("StatofiscCg07");
					this._statofiscCg07 = value;
					this.OnPropertyChanged("StatofiscCg07");
				}
			}
		}
		
		/// <summary>
		/// Gets or sets data for StatonascitaCg07 property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(4, 0)]
		public decimal? StatonascitaCg07 {
			get {
				return this._statonascitaCg07;
			}
			set {
				if ((object.Equals(value, this._statonascitaCg07) == false)) {
					this.OnPropertyChanging("StatonascitaCg07");
					this._statonascitaCg07 = value;
					this.OnPropertyChanged("StatonascitaCg07");
				}
			}
		}
		
		/// <summary>
		/// Gets or sets data for Tel1num property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(24)]
		public string Tel1num {
			get {
				return this._tel1num;
			}
			set {
				if ((object.Equals(value, this._tel1num) == false)) {
					this.OnPropertyChanging("Tel1num");
					this._tel1num = value;
					this.OnPropertyChanged("Tel1num");
				}
			}
		}
		
		/// <summary>
		/// Gets or sets data for Tel2num property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(24)]
		public string Tel2num {
			get {
				return this._tel2num;
			}
			set {
				if ((object.Equals(value, this._tel2num) == false)) {
					this.OnPropertyChanging("Tel2num");
					this._tel2num = value;
					this.OnPropertyChanged("Tel2num");
				}
			}
		}
		
		/// <summary>
		/// Gets the typed key of the current entity.
		/// </summary>
		public global::SolraDex.Alyante.CO_TabelleModulo.AnagraficaGeneraleCO.AnagraficaGeneraleCOKey CurrentKey {
			get {
				// The cast relies on the base key being built by CreateKey below, which always
				// returns an AnagraficaGeneraleCOKey.
				return ((global::SolraDex.Alyante.CO_TabelleModulo.AnagraficaGeneraleCO.AnagraficaGeneraleCOKey)(((global::SolraDex.AlyCE.DomainModel.IEntityWithKey)(this)).CurrentKey));
			}
		}
		
		/// <summary>
		/// Gets the typed set of AttributiEstesi elements included in this Type.
		/// </summary>
		/// <value>An instance of <see cref="global::SolraDex.AlyCE.DomainModel.IExtension"/> implemented by the entity.</value>
		public global::SolraDex.AlyCE.DomainModel.IExtension ExtensionInfo {
			get {
				// Returns null until an extension is attached or created.
				return this.AttributiEstesi;
			}
		}
		
		/// <summary>
		/// A fixed type key, read by CreateExtensionInfo when it links a new extension.
		/// </summary>
		public short IdTipoAttributi {
			get {
				return 1;
			}
		}
		
		/// <summary>
		/// A fixed subtype key, read by CreateExtensionInfo together with IdTipoAttributi.
		/// </summary>
		public int IdSottoTipoAttributi {
			get {
				return 2;
			}
		}
		
		public bool CanCreateExtensionInfo {
			get {
				// First throws InvalidOperationException when no internal relation is marked
				// IsFreeExtension. The result is true only when the dependent descriptor exists
				// and declares at least one property, so an extension with no attributes is never
				// created.
				global::SolraDex.AlyCE.MetaData.Descriptors.IRelationDescriptorCollection internalRelations = this.CurrentEntityDescriptor.InternalRelations;
				var freeExtRelation = internalRelations.First(ir => ir.IsFreeExtension);
				var dependentDescriptor = freeExtRelation.DependentEntityDescriptor;
				if (dependentDescriptor != null && dependentDescriptor.Properties.Count > 0) {
					return true;
				}
				return false;
			}
		}
		
		#endregion Public properties
		
		#region Internal relationship properties
		
		/// <summary>
		/// Foreign key removed entity AnagraficaGeneraleCO.AttributiEstesi -&gt; AttributiEstesiValoriCO.AttributiEstesiValoriCO_P_CO08
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		internal global::SolraDex.Alyante.CO_Extendibility.AttributiEstesiValoriCO RemovedAttributiEstesi {
			get;
			set;
		}
		
		/// <summary>
		/// Gets or sets data for AttributiEstesi property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.InternalSingleRelation()]
		public global::SolraDex.Alyante.CO_Extendibility.AttributiEstesiValoriCO AttributiEstesi {
			get {
				return this._attributiEstesi;
			}
			set {
				if ((object.Equals(value, this._attributiEstesi) == false)) {
					// Runs before the changing event and before any field is touched, so a value
					// it rejects reaches neither field.
					this.ValidateInternalRelationCondition("AttributiEstesi", "RemovedAttributiEstesi", value);
					this.OnPropertyChanging("AttributiEstesi");
					if ((value == null)) {
						// When the extension is cleared, the detached entity is kept so that
						// GetRemovableEntities can hand it on. Only the latest detached entity is
						// held. Replacing one extension directly with another non-null one does
						// not record the previous one here.
						this.RemovedAttributiEstesi = this._attributiEstesi;
					}
					else {
						((global::SolraDex.AlyCE.DomainModel.IEntity)(value)).ParentEntity = this;
					}
					this._attributiEstesi = value;
					if ((value != null)) {
						// Keeps Cg16Guid equal to the attached extension's Co5lGuid. The unboxing
						// cast needs Co5lGuid to hold a Guid: a null value throws
						// NullReferenceException and another type throws InvalidCastException.
						// Clearing the relation to null leaves Cg16Guid as it was.
						this.Cg16Guid = ((global::System.Guid)(((global::SolraDex.AlyCE.DomainModel.BaseEntity)(this.AttributiEstesi)).GetPropertyValue("Co5lGuid")));
					}
					this.OnPropertyChanged("AttributiEstesi");
				}
			}
		}
		
		/// <summary>
		/// Gets or sets data for Indirizzi property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.InternalMultipleRelation()]
		public global::SolraDex.Alyante.CO_TabelleModulo.IndirizzoCOSet Indirizzi {
			get {
				// DataContractSerializer does not run constructors, so a deserialized instance can
				// reach this getter with a null field. In that case a new set is created and
				// registered on first read.
				if ((this._indirizzi == null)) {
					this._indirizzi = new global::SolraDex.Alyante.CO_TabelleModulo.IndirizzoCOSet(this);
					this.AddChildrenCollection(this._indirizzi);
				}
				return this._indirizzi;
			}
			set {
				if ((object.Equals(value, this._indirizzi) == false)) {
					this.OnPropertyChanging("Indirizzi");
					// The old set is unregistered before the new one is registered, so the entity
					// never tracks both at once. After null is assigned, the next read creates and
					// registers a new empty set.
					if ((this._indirizzi != null)) {
						this.RemoveChildrenCollection(this._indirizzi);
					}
					this._indirizzi = value;
					this.AddChildrenCollection(this._indirizzi);
					this.OnPropertyChanged("Indirizzi");
				}
			}
		}
		
		#endregion Internal relationship properties
		
		#region External relatioship properties
		
		/// <summary>
		/// Gets or sets data for AnagraficaSostitutiva property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.ExternalRelation()]
		// Foreign keys: AnagraficaGeneraleCO.AnagraficaSostitutiva -> AnagraficaGeneraleCO.AnagraficaGeneraleCO_CG16_003
		public global::SolraDex.Alyante.CO_TabelleModulo.AnagraficaGeneraleCO AnagraficaSostitutiva {
			get {
				return this._anagraficaSostitutiva;
			}
			set {
				if ((object.Equals(value, this._anagraficaSostitutiva) == false)) {
					this.OnPropertyChanging("AnagraficaSostitutiva");
					this._anagraficaSostitutiva = value;
					if ((value != null)) {
						// Copies the related record's Codice into Codrichiamo as the foreign key.
						// The unboxing cast requires that Codice to hold an int. Codrichiamo's own
						// change events fire nested inside this property's changing and changed
						// pair.
						this.Codrichiamo = ((int)(((SolraDex.AlyCE.DomainModel.BaseEntity)(this.AnagraficaSostitutiva)).GetPropertyValue("Codice")));
					}
					else {
						// Clearing the relation also clears the key, so a null relation never
						// leaves a stale Codrichiamo behind.
						this.Codrichiamo = default(int?);
					}
					this.OnPropertyChanged("AnagraficaSostitutiva");
				}
			}
		}
		
		/// <summary>
		/// Gets or sets data for ComuneCO property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.ExternalRelation()]
		// Foreign keys: AnagraficaGeneraleCO.ComuneCO -> ComuneCO.ComuneCO_CG16_010
		public global::SolraDex.Alyante.CO_TabelleModulo.ComuneCO ComuneCO {
			get {
				return this._comuneCO;
			}
			set {
				if ((object.Equals(value, this._comuneCO) == false)) {
					this.OnPropertyChanging("ComuneCO");
					this._comuneCO = value;
					if ((value != null)) {
						// The municipality's Codice must hold a string, otherwise the cast throws
						// InvalidCastException. Its value becomes ComanaCg01.
						this.ComanaCg01 = ((string)(((SolraDex.AlyCE.DomainModel.BaseEntity)(this.ComuneCO)).GetPropertyValue("Codice")));
					}
					else {
						// Clearing the municipality also clears ComanaCg01.
						this.ComanaCg01= null;
					}
					this.OnPropertyChanged("ComuneCO");
				}
			}
		}
		
		/// <summary>
		/// Gets or sets data for StatoEsteroCO property.
		/// </summary>
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.ExternalRelation()]
		// Foreign keys: AnagraficaGeneraleCO.StatoEsteroCO -> StatoEsteroCO.StatoEsteroCO_CG16_009
		public global::SolraDex.Alyante.CO_TabelleModulo.StatoEsteroCO StatoEsteroCO {
			get {
				return this._statoEsteroCO;
			}
			set {
				if ((object.Equals(value, this._statoEsteroCO) == false)) {
					this.OnPropertyChanging("StatoEsteroCO");
					this._statoEsteroCO = value;
					if ((value != null)) {
						// The country's Codice must be boxed as a decimal. Unboxing a boxed int or
						// any other type throws InvalidCastException.
						this.CodiceCg07 = ((decimal)(((SolraDex.AlyCE.DomainModel.BaseEntity)(this.StatoEsteroCO)).GetPropertyValue("Codice")));
					}
					else {
						// Clearing the country also clears CodiceCg07.
						this.CodiceCg07 = default(decimal?);
					}
					this.OnPropertyChanged("StatoEsteroCO");
				}
			}
		}
		
		#endregion External relatioship properties
		
		#region Foreign keys
		
		/// <summary>
		/// Sets external entity AnagraficaSostitutiva.
		/// </summary>
		/// <param name="externalKey"> Foreign key AnagraficaGeneraleCO.AnagraficaGeneraleCO_CG16_003.</param>
		public void SetExternal_AnagraficaSostitutiva_FromKey(AnagraficaGeneraleCO.AnagraficaGeneraleCOKey externalKey) {
			// The relation is resolved by name, so this string must match the
			// AnagraficaSostitutiva property. Renaming the property without updating the string
			// breaks the load.
			this.LoadExternal("AnagraficaSostitutiva", externalKey);
		}
		
		/// <summary>
		/// Sets external entity ComuneCO.
		/// </summary>
		/// <param name="externalKey"> Foreign key AnagraficaGeneraleCO.ComuneCO_CG16_010.</param>
		public void SetExternal_ComuneCO_FromKey(ComuneCO.ComuneCOKey externalKey) {
			// The string must match the ComuneCO property name for the load to find the relation.
			this.LoadExternal("ComuneCO", externalKey);
		}
		
		/// <summary>
		/// Sets external entity StatoEsteroCO.
		/// </summary>
		/// <param name="externalKey"> Foreign key AnagraficaGeneraleCO.StatoEsteroCO_CG16_009.</param>
		public void SetExternal_StatoEsteroCO_FromKey(StatoEsteroCO.StatoEsteroCOKey externalKey) {
			// The string must match the StatoEsteroCO property name for the load to find the
			// relation.
			this.LoadExternal("StatoEsteroCO", externalKey);
		}
		
		#endregion Foreign keys
		
		#region Public methods
		
		/// <summary>
		/// Creates a new instance of type AttributiEstesiValoriCO.
		/// </summary>
		/// <returns>An instance of type <see cref="global::SolraDex.Alyante.CO_Extendibility.AttributiEstesiValoriCO"/>.</returns>
		public global::SolraDex.Alyante.CO_Extendibility.AttributiEstesiValoriCO CreateNewEntityAttributiEstesiValoriCO() {
			global::SolraDex.Alyante.CO_Extendibility.AttributiEstesiValoriCO e = new global::SolraDex.Alyante.CO_Extendibility.AttributiEstesiValoriCO();
			((global::SolraDex.AlyCE.DomainModel.IEntity)(e)).InitializeWithDefaults();
			return e;
		}
		
		/// <summary>
		/// Creates a fresh extended-attributes entity and attaches it. It is linked to this record
		/// by GUID and to the fixed type and subtype keys. When CanCreateExtensionInfo is false
		/// nothing is created and AttributiEstesi keeps its current value.
		/// </summary>
		public void CreateExtensionInfo() {
			if (!CanCreateExtensionInfo) {
				return;
			}
			// Setting AttributiEstesi below overwrites Cg16Guid with the new entity's Co5lGuid, so
			// the record's own GUID is saved here first. Without this step the record would take
			// on whatever GUID the fresh extension entity happened to carry.
			var tempGuid = Cg16Guid;
			this.AttributiEstesi = CreateNewEntityAttributiEstesiValoriCO();
			// Puts the saved GUID back after the setter has replaced it. This must happen before
			// the next line, which reads Cg16Guid.
			Cg16Guid = tempGuid;
			// Both sides now hold the record's GUID. This is the same pairing the AttributiEstesi
			// setter enforces in the other direction.
			this.AttributiEstesi.Co5lGuid = this.Cg16Guid;
			// The type and subtype are loaded as external relations by key, from IdTipoAttributi
			// and IdSottoTipoAttributi. Changing those two properties changes what every newly
			// created extension points to.
			this.AttributiEstesi.SetExternal_Tipo_FromKey(new global::SolraDex.Alyante.CO_Extendibility.AttributiEstesiTipiCO.AttributiEstesiTipiCOKey() { Idtipo = IdTipoAttributi });
			this.AttributiEstesi.SetExternal_SottoTipo_FromKey(new global::SolraDex.Alyante.CO_Extendibility.AttributiEstesiSottotipiCO.AttributiEstesiSottotipiCOKey() { Idstipo = IdSottoTipoAttributi });
		}
		#endregion Public methods

		#region Support for internal navigation properties
		/// <summary>
		/// Overriden, provides entities with N-1 relation with this entity or an inherithed one.
		/// </summary>
		protected override global::System.Collections.Generic.IEnumerable<global::SolraDex.AlyCE.DomainModel.IEntity> GetRemovableEntities() {
			// Always yields exactly one item. That item is null when no extension has been
			// detached, so callers receive a null entry in that case.
			yield return this.RemovedAttributiEstesi;
		}
		#endregion Support for internal navigation properties
		
		#region Key and equivalence implementation
		
		/// <summary>
		/// Represents a typed key for entity AnagraficaGeneraleCO.
		/// </summary>
		[global::System.Runtime.Serialization.DataContract(IsReference=true)]
		public class AnagraficaGeneraleCOKey : global::SolraDex.AlyCE.DomainModel.BaseKey {
			
			private int _codice;
			
			/// <summary>
			/// Initializes a new instance of the <see cref="AnagraficaGeneraleCOKey"/> class.
			/// </summary>
			public AnagraficaGeneraleCOKey() {
			}
			
			/// <summary>
			/// Initializes a new instance of the <see cref="AnagraficaGeneraleCOKey"/> class.
			/// </summary>
			public AnagraficaGeneraleCOKey(AnagraficaGeneraleCO currentEntity) : 
					base(currentEntity) {
			}
			
			/// <summary>
			/// Gets or sets data for Codice property.
			/// </summary>
			[global::System.Runtime.Serialization.DataMember()]
			public int Codice {
				// With an owner, the key reads Codice from the entity, so it follows later edits
				// to Codice. The local copy is used only while no owner is set.
				get {
					if ((this.EntityOwner != null)) {
						return ((global::SolraDex.Alyante.CO_TabelleModulo.AnagraficaGeneraleCO)(this.EntityOwner)).Codice;
					}
					else return this._codice;
				}
				set {
					// The local copy is always updated. When an owner exists, the write also
					// changes the entity's Codice and raises its normal change events.
					this._codice = value;
					if ((this.EntityOwner != null)) {
						((global::SolraDex.Alyante.CO_TabelleModulo.AnagraficaGeneraleCO)(this.EntityOwner)).Codice = value;
					}
				}
			}
		}
		
		/// <summary>
		/// Gets the entity key object.
		/// </summary>
		/// <returns>Key object relative to the entity.</returns>
		public override global::SolraDex.AlyCE.DomainModel.IEntityKey CreateKey() {
			// Creates a key with no owner. Its Codice is 0 until it is set.
			return new AnagraficaGeneraleCOKey();
		}
		
		/// <summary>
		/// Gets the entity key object.
		/// </summary>
		/// <returns>Key object relative to the entity.</returns>
		public override global::SolraDex.AlyCE.DomainModel.IEntityKey CreateKey(global::SolraDex.AlyCE.DomainModel.IEntity currentEntity) {
			// Creates a key bound to the given entity. Passing an entity of another type throws
			// InvalidCastException.
			return new AnagraficaGeneraleCOKey(((AnagraficaGeneraleCO)(currentEntity)));
		}
		
		/// <summary>
		/// Provides an equivalence evaluation function with the given object.
		/// </summary>
		/// <returns>A value indicating weather the object is equal.</returns>
		public override bool Equals(object obj) {
			// Runs first. The cast below relies on it having rejected null and objects of other
			// types, otherwise the cast throws InvalidCastException.
			if (base.Equals(obj) == false) {
				return false;
			}
			AnagraficaGeneraleCO other = ((AnagraficaGeneraleCO)(obj));
			// Records compare by Codice, not by GUID or by their other fields. For example, two
			// loaded copies of record 42 with different names are equal unless the added-items
			// check or the extension hook says otherwise.
			if (object.Equals(this.Codice, other.Codice) == false) {
				return false;
			}
			// Code added from an extension class for added childrens.
			if (!this.CustomEqualityEvaluationForAddedItems(other))
			{
			    return false;
			}
			// An optional extension hook. When the entity implements it, the hook's result decides
			// equality after the code and added-items checks have passed.
			global::SolraDex.AlyCE.DomainModel.ICanExtendEntityEquals<AnagraficaGeneraleCO> extendedContract = (this as global::SolraDex.AlyCE.DomainModel.ICanExtendEntityEquals<AnagraficaGeneraleCO>);
			if ((extendedContract != null)) {
				return extendedContract.ExtendEquals(other);
			}
			return true;
		}
		
		/// <summary>
		/// Provides a value to evaluate under hash tables.
		/// </summary>
		/// <returns>An hash key.</returns>
		public override int GetHashCode() {
			// Hashes the same Codice that Equals compares, XORed with the extension's hash when
			// the hook is present. Codice can be changed, so changing it while the record sits in
			// a hash set or dictionary makes that entry unreachable.
			int hashKey = this.Codice.GetHashCode();
			global::SolraDex.AlyCE.DomainModel.ICanExtendEntityEquals<AnagraficaGeneraleCO> extendedContract = (this as global::SolraDex.AlyCE.DomainModel.ICanExtendEntityEquals<AnagraficaGeneraleCO>);
			if ((extendedContract != null)) {
				return (hashKey ^ extendedContract.ExtendGetHashCode());
			}
			return hashKey;
		}
		
		/// <summary>
		/// Provides an equality evaluation function.
		/// </summary>
		/// <returns>Returns true when both instances are equal.</returns>
		public static bool operator ==(AnagraficaGeneraleCO obj, AnagraficaGeneraleCO other) {
			// Casting to object avoids calling this operator recursively. Two nulls are equal, and
			// a null compared with an instance is not.
			return (object)obj == null ? (object)other == null : obj.Equals(other);
		}
		
		/// <summary>
		/// Provides an inequality evaluation function.
		/// </summary>
		/// <returns>Returns true when both instances are not equal.</returns>
		public static bool operator !=(AnagraficaGeneraleCO obj, AnagraficaGeneraleCO other) {
			// Defined through == so that the two operators always give opposite results.
			return (obj == other) == false;
		}
		
		#endregion Key and equivalence implementation
		
		#region DatabaseInformation and EntityInformation constants
		
		/// <summary>
		/// Exposes database informations about entity AnagraficaGeneraleCO.
		/// </summary>
		public static class DatabaseInformations {
			
			/// <summary>
			/// The name of the underlying database table, that is CG16_ANAGGEN.
			/// </summary>
			public const string TableName = "CG16_ANAGGEN";
			
			/// <summary>
			/// Database table column of Alias property.
			/// </summary>
			public const string Alias = "CG16_ALIAS";
			
			/// <summary>
			/// Database table column of AuidAu04 property.
			/// </summary>
			public const string AuidAu04 = "CG16_AUID_AU04";
			
			/// <summary>
			/// Database table column of Cap property.
			/// </summary>
			public const string Cap = "CG16_CAP";
			
			/// <summary>
			/// Database table column of Capcor property.
			/// </summary>
			public const string Capcor = "CG16_CAPCOR";
			
			/// <summary>
			/// Database table column of Capfisc property.
			/// </summary>
			public const string Capfisc = "CG16_CAPFISC";
			
			/// <summary>
			/// Database table column of Cellnum property.
			/// </summary>
			public const string Cellnum = "CG16_CELLNUM";
			
			/// <summary>
			/// Database table column of Cg16Guid property.
			/// </summary>
			public const string Cg16Guid = "CG16_GUID";
			
			/// <summary>
			/// Database table column of Citta property.
			/// </summary>
			public const string Citta = "CG16_CITTA";
			
			/// <summary>
			/// Database table column of Cittacor property.
			/// </summary>
			public const string Cittacor = "CG16_CITTACOR";
			
			/// <summary>
			/// Database table column of Cittafisc property.
			/// </summary>
			public const string Cittafisc = "CG16_CITTAFISC";
			
			/// <summary>
			/// Database table column of Codfiscale property.
			/// </summary>
			public const string Codfiscale = "CG16_CODFISCALE";
			
			/// <summary>
			/// Database table column of Codice property.
			/// </summary>
			public const string Codice = "CG16_CODICE";
			
			/// <summary>
			/// Database table column of CodiceCg07 property.
			/// </summary>
			public const string CodiceCg07 = "CG16_CODICE_CG07";
			
			/// <summary>
			/// Database table column of CodiceCg15 property.
			/// </summary>
			public const string CodiceCg15 = "CG16_CODICE_CG15";
			
			/// <summary>
			/// Database table column of CodiceCgc0 property.
			/// </summary>
			public const string CodiceCgc0 = "CG16_CODICE_CGC0";
			
			/// <summary>
			/// Database table column of CodicecorCg07 property.
			/// </summary>
			public const string CodicecorCg07 = "CG16_CODICECOR_CG07";
			
			/// <summary>
			/// Database table column of Codiceident property.
			/// </summary>
			public const string Codiceident = "CG16_CODICEIDENT";
			
			/// <summary>
			/// Database table column of Codrichiamo property.
			/// </summary>
			public const string Codrichiamo = "CG16_CODRICHIAMO";
			
			/// <summary>
			/// Database table column of Cognome property.
			/// </summary>
			public const string Cognome = "CG16_COGNOME";
			
			/// <summary>
			/// Database table column of ComanaCg01 property.
			/// </summary>
			public const string ComanaCg01 = "CG16_COMANA_CG01";
			
			/// <summary>
			/// Database table column of ComfisCg01 property.
			/// </summary>
			public const string ComfisCg01 = "CG16_COMFIS_CG01";
			
			/// <summary>
			/// Database table column of Comnascita property.
			/// </summary>
			public const string Comnascita = "CG16_COMNASCITA";
			
			/// <summary>
			/// Database table column of ComnascitaCg01 property.
			/// </summary>
			public const string ComnascitaCg01 = "CG16_COMNASCITA_CG01";
			
			/// <summary>
			/// Database table column of Datacerved property.
			/// </summary>
			public const string Datacerved = "CG16_DATACERVED";
			
			/// <summary>
			/// Database table column of Datanascita property.
			/// </summary>
			public const string Datanascita = "CG16_DATANASCITA";
			
			/// <summary>
			/// Database table column of Datavalid property.
			/// </summary>
			public const string Datavalid = "CG16_DATAVALID";
			
			/// <summary>
			/// Database table column of Dtfinepec property.
			/// </summary>
			public const string Dtfinepec = "CG16_DTFINEPEC";
			
			/// <summary>
			/// Database table column of Dtiniziopec property.
			/// </summary>
			public const string Dtiniziopec = "CG16_DTINIZIOPEC";
			
			/// <summary>
			/// Database table column of EmailPec property.
			/// </summary>
			public const string EmailPec = "CG16_EMAIL_PEC";
			
			/// <summary>
			/// Database table column of Faxnum property.
			/// </summary>
			public const string Faxnum = "CG16_FAXNUM";
			
			/// <summary>
			/// Database table column of FlgAnagval property.
			/// </summary>
			public const string FlgAnagval = "CG16_FLGANAGVAL";
			
			/// <summary>
			/// Database table column of FlgFattpa property.
			/// </summary>
			public const string FlgFattpa = "CG16_FLGFATTPA";
			
			/// <summary>
			/// Database table column of FlgNoblacklist property.
			/// </summary>
			public const string FlgNoblacklist = "CG16_FLGNOBLACKLIST";
			
			/// <summary>
			/// Database table column of FlgOmonimo property.
			/// </summary>
			public const string FlgOmonimo = "CG16_FLGOMONIMO";
			
			/// <summary>
			/// Database table column of FlgPrsfis property.
			/// </summary>
			public const string FlgPrsfis = "CG16_FLGPRSFIS";
			
			/// <summary>
			/// Database table column of IdmediaCg99 property.
			/// </summary>
			public const string IdmediaCg99 = "CG16_IDMEDIA_CG99";
			
			/// <summary>
			/// Database table column of Indaggcf property.
			/// </summary>
			public const string Indaggcf = "CG16_INDAGGCF";
			
			/// <summary>
			/// Database table column of Indelenchimov3000 property.
			/// </summary>
			public const string Indelenchimov3000 = "CG16_INDELENCHIMOV3000";
			
			/// <summary>
			/// Database table column of Indemail property.
			/// </summary>
			public const string Indemail = "CG16_INDEMAIL";
			
			/// <summary>
			/// Database table column of IndFiscale property.
			/// </summary>
			public const string IndFiscale = "CG16_INDFISCALE";
			
			/// <summary>
			/// Database table column of IndFiscaleEX property.
			/// </summary>
			public const string IndFiscaleEX = "CG16_INDFISCALEEX";
			
			/// <summary>
			/// Database table column of Indgestlottofe property.
			/// </summary>
			public const string Indgestlottofe = "CG16_INDGESTLOTTOFE";
			
			/// <summary>
			/// Database table column of IndirCor property.
			/// </summary>
			public const string IndirCor = "CG16_INDIRCOR";
			
			/// <summary>
			/// Database table column of IndirCorEX property.
			/// </summary>
			public const string IndirCorEX = "CG16_INDIRCOREX";
			
			/// <summary>
			/// Database table column of IndirizzoCO property.
			/// </summary>
			public const string IndirizzoCO = "CG16_INDIRIZZO";
			
			/// <summary>
			/// Database table column of IndirizzoEX property.
			/// </summary>
			public const string IndirizzoEX = "CG16_INDIRIZZOEX";
			
			/// <summary>
			/// Database table column of Indsoggrit property.
			/// </summary>
			public const string Indsoggrit = "CG16_INDSOGGRIT";
			
			/// <summary>
			/// Database table column of Indweb property.
			/// </summary>
			public const string Indweb = "CG16_INDWEB";
			
			/// <summary>
			/// Database table column of Lastchange property.
			/// </summary>
			public const string Lastchange = "CG16_LASTCHANGE";
			
			/// <summary>
			/// Database table column of Nome property.
			/// </summary>
			public const string Nome = "CG16_NOME";
			
			/// <summary>
			/// Database table column of Partiva property.
			/// </summary>
			public const string Partiva = "CG16_PARTIVA";
			
			/// <summary>
			/// Database table column of PartivaEst property.
			/// </summary>
			public const string PartivaEst = "CG16_PARTIVA_EST";
			
			/// <summary>
			/// Database table column of Prov property.
			/// </summary>
			public const string Prov = "CG16_PROV";
			
			/// <summary>
			/// Database table column of Provcor property.
			/// </summary>
			public const string Provcor = "CG16_PROVCOR";
			
			/// <summary>
			/// Database table column of Provfisc property.
			/// </summary>
			public const string Provfisc = "CG16_PROVFISC";
			
			/// <summary>
			/// Database table column of Provnascita property.
			/// </summary>
			public const string Provnascita = "CG16_PROVNASCITA";
			
			/// <summary>
			/// Database table column of RagSoAnag property.
			/// </summary>
			public const string RagSoAnag = "CG16_RAGSOANAG";
			
			/// <summary>
			/// Database table column of Ragsoanagex property.
			/// </summary>
			public const string Ragsoanagex = "CG16_RAGSOANAGEX";
			
			/// <summary>
			/// Database table column of Ragsocor property.
			/// </summary>
			public const string Ragsocor = "CG16_RAGSOCOR";
			
			/// <summary>
			/// Database table column of Ragsocorex property.
			/// </summary>
			public const string Ragsocorex = "CG16_RAGSOCOREX";
			
			/// <summary>
			/// Database table column of Ragsofisc property.
			/// </summary>
			public const string Ragsofisc = "CG16_RAGSOFISC";
			
			/// <summary>
			/// Database table column of Ragsofiscex property.
			/// </summary>
			public const string Ragsofiscex = "CG16_RAGSOFISCEX";
			
			/// <summary>
			/// Database table column of RapazestCg16 property.
			/// </summary>
			public const string RapazestCg16 = "CG16_RAPAZEST_CG16";
			
			/// <summary>
			/// Database table column of Sesso property.
			/// </summary>
			public const string Sesso = "CG16_SESSO";
			
			/// <summary>
			/// Database table column of Statofed property.
			/// </summary>
			public const string Statofed = "CG16_STATOFED";
			
			/// <summary>
			/// Database table column of Statofedfisc property.
			/// </summary>
			public const string Statofedfisc = "CG16_STATOFEDFISC";
			
			/// <summary>
			/// Database table column of StatofiscCg07 property.
			/// </summary>
			public const string StatofiscCg07 = "CG16_STATOFISC_CG07";
			
			/// <summary>
			/// Database table column of StatonascitaCg07 property.
			/// </summary>
			public const string StatonascitaCg07 = "CG16_STATONASCITA_CG07";
			
			/// <summary>
			/// Database table column of Tel1num property.
			/// </summary>
			public const string Tel1num = "CG16_TEL1NUM";
			
			/// <summary>
			/// Database table column of Tel2num property.
			/// </summary>
			public const string Tel2num = "CG16_TEL2NUM";
		}
		
		/// <summary>
		/// Exposes generic informations about entity AnagraficaGeneraleCO.
		/// </summary>
		public static class Informations {
			
			#region Metadata properties
			
			/// <summary>
			/// Provides the entity name.
			/// </summary>
			public const string EntityName = "AnagraficaGeneraleCO";
			
			/// <summary>
			/// Provides the entity set name.
			/// </summary>
			public const string EntitySetName = "AnagraficaGeneraleCOSet";
			
			#endregion Metadata properties
			
			#region Property names
			
			/// <summary>
			/// 'Alias' property name.
			/// </summary>
			public const string Alias = "Alias";
			
			/// <summary>
			/// 'AuidAu04' property name.
			/// </summary>
			public const string AuidAu04 = "AuidAu04";
			
			/// <summary>
			/// 'Cap' property name.
			/// </summary>
			public const string Cap = "Cap";
			
			/// <summary>
			/// 'Capcor' property name.
			/// </summary>
			public const string Capcor = "Capcor";
			
			/// <summary>
			/// 'Capfisc' property name.
			/// </summary>
			public const string Capfisc = "Capfisc";
			
			/// <summary>
			/// 'Cellnum' property name.
			/// </summary>
			public const string Cellnum = "Cellnum";
			
			/// <summary>
			/// 'Cg16Guid' property name.
			/// </summary>
			public const string Cg16Guid = "Cg16Guid";
			
			/// <summary>
			/// 'Citta' property name.
			/// </summary>
			public const string Citta = "Citta";
			
			/// <summary>
			/// 'Cittacor' property name.
			/// </summary>
			public const string Cittacor = "Cittacor";
			
			/// <summary>
			/// 'Cittafisc' property name.
			/// </summary>
			public const string Cittafisc = "Cittafisc";
			
			/// <summary>
			/// 'Codfiscale' property name.
			/// </summary>
			public const string Codfiscale = "Codfiscale";
			
			/// <summary>
			/// 'Codice' property name.
			/// </summary>
			public const string Codice = "Codice";
			
			/// <summary>
			/// 'CodiceCg07' property name.
			/// </summary>
			public const string CodiceCg07 = "CodiceCg07";
			
			/// <summary>
			/// 'CodiceCg15' property name.
			/// </summary>
			public const string CodiceCg15 = "CodiceCg15";
			
			/// <summary>
			/// 'CodiceCgc0' property name.
			/// </summary>
			public const string CodiceCgc0 = "CodiceCgc0";
			
			/// <summary>
			/// 'CodicecorCg07' property name.
			/// </summary>
			public const string CodicecorCg07 = "CodicecorCg07";
			
			/// <summary>
			/// 'Codiceident' property name.
			/// </summary>
			public const string Codiceident = "Codiceident";
			
			/// <summary>
			/// 'Codrichiamo' property name.
			/// </summary>
			public const string Codrichiamo = "Codrichiamo";
			
			/// <summary>
			/// 'Cognome' property name.
			/// </summary>
			public const string Cognome = "Cognome";
			
			/// <summary>
			/// 'ComanaCg01' property name.
			/// </summary>
			public const string ComanaCg01 = "ComanaCg01";
			
			/// <summary>
			/// 'ComfisCg01' property name.
			/// </summary>
			public const string ComfisCg01 = "ComfisCg01";
			
			/// <summary>
			/// 'Comnascita' property name.
			/// </summary>
			public const string Comnascita = "Comnascita";
			
			/// <summary>
			/// 'ComnascitaCg01' property name.
			/// </summary>
			public const string ComnascitaCg01 = "ComnascitaCg01";
			
			/// <summary>
			/// 'Datacerved' property name.
			/// </summary>
			public const string Datacerved = "Datacerved";
			
			/// <summary>
			/// 'Datanascita' property name.
			/// </summary>
			public const string Datanascita = "Datanascita";
			
			/// <summary>
			/// 'Datavalid' property name.
			/// </summary>
			public const string Datavalid = "Datavalid";
			
			/// <summary>
			/// 'Dtfinepec' property name.
			/// </summary>
			public const string Dtfinepec = "Dtfinepec";
			
			/// <summary>
			/// 'Dtiniziopec' property name.
			/// </summary>
			public const string Dtiniziopec = "Dtiniziopec";
			
			/// <summary>
			/// 'EmailPec' property name.
			/// </summary>
			public const string EmailPec = "EmailPec";
			
			/// <summary>
			/// 'Faxnum' property name.
			/// </summary>
			public const string Faxnum = "Faxnum";
			
			/// <summary>
			/// 'FlgAnagval' property name.
			/// </summary>
			public const string FlgAnagval = "FlgAnagval";
			
			/// <summary>
			/// 'FlgFattpa' property name.
			/// </summary>
			public const string FlgFattpa = "FlgFattpa";
			
			/// <summary>
			/// 'FlgNoblacklist' property name.
			/// </summary>
			public const string FlgNoblacklist = "FlgNoblacklist";
			
			/// <summary>
			/// 'FlgOmonimo' property name.
			/// </summary>
			public const string FlgOmonimo = "FlgOmonimo";
			
			/// <summary>
			/// 'FlgPrsfis' property name.
			/// </summary>
			public const string FlgPrsfis = "FlgPrsfis";
			
			/// <summary>
			/// 'IdmediaCg99' property name.
			/// </summary>
			public const string IdmediaCg99 = "IdmediaCg99";
			
			/// <summary>
			/// 'Indaggcf' property name.
			/// </summary>
			public const string Indaggcf = "Indaggcf";
			
			/// <summary>
			/// 'Indelenchimov3000' property name.
			/// </summary>
			public const string Indelenchimov3000 = "Indelenchimov3000";
			
			/// <summary>
			/// 'Indemail' property name.
			/// </summary>
			public const string Indemail = "Indemail";
			
			/// <summary>
			/// 'IndFiscale' property name.
			/// </summary>
			public const string IndFiscale = "IndFiscale";
			
			/// <summary>
			/// 'IndFiscaleEX' property name.
			/// </summary>
			public const string IndFiscaleEX = "IndFiscaleEX";
			
			/// <summary>
			/// 'Indgestlottofe' property name.
			/// </summary>
			public const string Indgestlottofe = "Indgestlottofe";
			
			/// <summary>
			/// 'IndirCor' property name.
			/// </summary>
			public const string IndirCor = "IndirCor";
			
			/// <summary>
			/// 'IndirCorEX' property name.
			/// </summary>
			public const string IndirCorEX = "IndirCorEX";
			
			/// <summary>
			/// 'IndirizzoCO' property name.
			/// </summary>
			public const string IndirizzoCO = "IndirizzoCO";
			
			/// <summary>
			/// 'IndirizzoCorrispondenza' property name.
			/// </summary>
			public const string IndirizzoCorrispondenza = "IndirizzoCorrispondenza";
			
			/// <summary>
			/// 'IndirizzoEX' property name.
			/// </summary>
			public const string IndirizzoEX = "IndirizzoEX";
			
			/// <summary>
			/// 'IndirizzoLegale' property name.
			/// </summary>
			public const string IndirizzoLegale = "IndirizzoLegale";
			
			/// <summary>
			/// 'IndirizzoResidenza' property name.
			/// </summary>
			public const string IndirizzoResidenza = "IndirizzoResidenza";
			
			/// <summary>
			/// 'IndirizzoResidenzaEstera' property name.
			/// </summary>
			public const string IndirizzoResidenzaEstera = "IndirizzoResidenzaEstera";
			
			/// <summary>
			/// 'IndirizzoSede' property name.
			/// </summary>
			public const string IndirizzoSede = "IndirizzoSede";
			
			/// <summary>
			/// 'Indsoggrit' property name.
			/// </summary>
			public const string Indsoggrit = "Indsoggrit";
			
			/// <summary>
			/// 'Indweb' property name.
			/// </summary>
			public const string Indweb = "Indweb";
			
			/// <summary>
			/// 'Lastchange' property name.
			/// </summary>
			public const string Lastchange = "Lastchange";
			
			/// <summary>
			/// 'Nome' property name.
			/// </summary>
			public const string Nome = "Nome";
			
			/// <summary>
			/// 'Partiva' property name.
			/// </summary>
			public const string Partiva = "Partiva";
			
			/// <summary>
			/// 'PartivaEst' property name.
			/// </summary>
			public const string PartivaEst = "PartivaEst";
			
			/// <summary>
			/// 'Prov' property name.
			/// </summary>
			public const string Prov = "Prov";
			
			/// <summary>
			/// 'Provcor' property name.
			/// </summary>
			public const string Provcor = "Provcor";
			
			/// <summary>
			/// 'Provfisc' property name.
			/// </summary>
			public const string Provfisc = "Provfisc";
			
			/// <summary>
			/// 'Provnascita' property name.
			/// </summary>
			public const string Provnascita = "Provnascita";
			
			/// <summary>
			/// 'RagSoAnag' property name.
			/// </summary>
			public const string RagSoAnag = "RagSoAnag";
			
			/// <summary>
			/// 'Ragsoanagex' property name.
			/// </summary>
			public const string Ragsoanagex = "Ragsoanagex";
			
			/// <summary>
			/// 'Ragsocor' property name.
			/// </summary>
			public const string Ragsocor = "Ragsocor";
			
			/// <summary>
			/// 'Ragsocorex' property name.
			/// </summary>
			public const string Ragsocorex = "Ragsocorex";
			
			/// <summary>
			/// 'Ragsofisc' property name.
			/// </summary>
			public const string Ragsofisc = "Ragsofisc";
			
			/// <summary>
			/// 'Ragsofiscex' property name.
			/// </summary>
			public const string Ragsofiscex = "Ragsofiscex";
			
			/// <summary>
			/// 'RapazestCg16' property name.
			/// </summary>
			public const string RapazestCg16 = "RapazestCg16";
			
			/// <summary>
			/// 'Sesso' property name.
			/// </summary>
			public const string Sesso = "Sesso";
			
			/// <summary>
			/// 'Statofed' property name.
			/// </summary>
			public const string Statofed = "Statofed";
			
			/// <summary>
			/// 'Statofedfisc' property name.
			/// </summary>
			public const string Statofedfisc = "Statofedfisc";
			
			/// <summary>
			/// 'StatofiscCg07' property name.
			/// </summary>
			public const string StatofiscCg07 = "StatofiscCg07";
			
			/// <summary>
			/// 'StatonascitaCg07' property name.
			/// </summary>
			public const string StatonascitaCg07 = "StatonascitaCg07";
			
			/// <summary>
			/// 'Tel1num' property name.
			/// </summary>
			public const string Tel1num = "Tel1num";
			
			/// <summary>
			/// 'Tel2num' property name.
			/// </summary>
			public const string Tel2num = "Tel2num";
			
			/// <summary>
			/// 'AttributiEstesi' relationship name.
			/// </summary>
			public const string AttributiEstesi = "AttributiEstesi";
			
			/// <summary>
			/// 'Indirizzi' relationship name.
			/// </summary>
			public const string Indirizzi = "Indirizzi";
			
			/// <summary>
			/// 'AnagraficaSostitutiva' relationship name.
			/// </summary>
			public const string AnagraficaSostitutiva = "AnagraficaSostitutiva";
			
			/// <summary>
			/// 'ComuneCO' relationship name.
			/// </summary>
			public const string ComuneCO = "ComuneCO";
			
			/// <summary>
			/// 'StatoEsteroCO' relationship name.
			/// </summary>
			public const string StatoEsteroCO = "StatoEsteroCO";
			#endregion Property names
			
			#region Ambiguous properties
			#endregion Ambiguous properties
			#region Deserialization constants
			/// <summary>
			/// Provides support for querying with a fixed serialization depth.
			/// </summary>
			public static class DeserializationLeveles {
				
				/// <summary>
				/// Represents the deserialization level 'DL_Anag_Ind'.
				/// </summary>
				public const string DL_Anag_Ind = "[Indirizzi{ComuneCO}[TipologieIndirizzi]]{StatoEsteroCO}";
			}
			#endregion Deserialization constants
		}
		
		#endregion
	}
}
