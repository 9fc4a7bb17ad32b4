/*
 * Defines an entity that hangs under a ProgettoPD parent, with one change-notifying property per
 * stored value and a three-part key made of CodAttivita, CodProgPd68 and DittaCg18. While a parent
 * is attached, the last two key parts are read live from the parent; otherwise they come from
 * local fields. A nested key class reads and writes the same three values through its owning
 * entity. Setting Descr also updates the DescrizioniLingua child set through
 * DescrizioniLinguaPDHelper. Equality and hashing use the three key values, and two constant
 * classes map each property to a column of PD0D_ATTIVITA and to its property-name string.
 */
namespace SolraDex.Alyante.PD_TabelleModulo
{
	using System;
	using System.ComponentModel;
	using System.ComponentModel.DataAnnotations;
	using System.Runtime.Serialization;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.Validations;

	/// <summary>
	/// MetadataType points validation metadata at AttivitaProgettoPD_Validations. DataContract with
	/// IsReference = true makes the serializer write a shared instance once and refer back to it
	/// afterwards, so repeated references and cycles survive a round trip.
	/// </summary>
	[MetadataType(typeof(AttivitaProgettoPD_Validations))]
	[DataContract(IsReference = true)]
	public class AttivitaProgettoPD : BaseEntity, IEntityWithTypedKey<AttivitaProgettoPD.AttivitaProgettoPDKey>
	{
		#region Fields

		/// <summary>
		/// Each backing field below is read and written through its property, whose setter raises
		/// OnPropertyChanging and OnPropertyChanged around the store. Writing a field directly
		/// skips both notifications, as the constructor does for _idEntityWithDescriptions.
		/// </summary>
		private string _alivaCg28;

		private string _alivacompCg28;

		private string _alivaridCg28;

		private decimal? _cliforCg44;

		private string _cmeacqesCg24;

		private string _cmeacqitCg24;

		private string _cmevenesCg24;

		private string _cmevenitCg24;

		private string _codAttivita;

		/// <summary>
		/// Holds the key part only while no parent is attached. With a parent, CodProgPd68 reads
		/// the parent instead, and this field keeps whatever was last copied into it.
		/// </summary>
		private string _codProgPd68;

		private string _codQualPd04;

		private string _codRepPd07;

		private string _codRespPd06;

		private string _contoantattCg24;

		private string _contoantpasCg24;

		private string _contoattCg24;

		private string _contopasCg24;

		private decimal? _costoeffettivo;

		private decimal? _costoorario;

		private decimal? _costoordinato;

		private decimal? _costoprevcalc;

		private decimal? _costoprevman;

		private string _creacqesCg24;

		private string _creacqitCg24;

		private string _crevenesCg24;

		private string _crevenitCg24;

		private DateTime? _datafineff;

		private DateTime? _datafinpian;

		private DateTime? _datafinprev;

		private DateTime? _datainizeff;

		private DateTime? _datainizpian;

		private DateTime? _datainizprev;

		private string _descr;

		private string _descrestesa;

		/// <summary>
		/// Plays the same role as _codProgPd68: the DittaCg18 getter ignores it while a parent is
		/// attached, and it keeps the last copied value after a detach.
		/// </summary>
		private decimal _dittaCg18;

		private decimal? _duratagg;

		private string _esclst1Mg82;

		private string _esclst2Mg82;

		private string _esclst3Mg82;

		private string _esclst4Mg82;

		private decimal? _fabbore;

		/// <summary>
		/// The byte flags are not set by the constructor, so a new instance starts with 0 in each
		/// of them.
		/// </summary>
		private byte _flgContribinteg;

		private byte _flgContribprev;

		private decimal _flgEsclscpiede;

		private decimal? _flgIvacomp;

		private decimal _flgIvarid;

		private byte _flgRitacc;

		private Guid _guid;

		/// <summary>
		/// Fixed by the constructor and passed to InsertOrUpdateDescription whenever Descr changes.
		/// </summary>
		private int? _idEntityWithDescriptions;

		private decimal? _idmediaCg99;

		/// <summary>
		/// Passed to InsertOrUpdateDescription as it stands at the moment Descr changes. A later
		/// change to Idprov alone does not call the helper again.
		/// </summary>
		private int _idprov;

		private decimal? _impeff;

		private decimal? _impord;

		private decimal _importo;

		private decimal? _importoval;

		private decimal? _impprevcalc;

		private decimal? _indAttivita;

		private decimal _indCalcprezzo;

		private decimal? _numrisorse;

		private decimal? _perccompl;

		private decimal? _percmargine;

		private decimal? _tipocfCg44;

		private string _valutaCg08;

		/// <summary>
		/// Created by the constructor and, if it is ever null, again by the DescrizioniLingua
		/// getter. Both paths register it through AddChildrenCollection.
		/// </summary>
		private DescrizioneLinguaPDSet _descrizioniLingua;

		#endregion Fields

		#region Private Methods

		/// <summary>
		/// Copies the two inherited key parts from an attached parent. With no parent it returns at
		/// once, and the fields keep their defaults. With a parent, the private setters take their
		/// else branch: they store the field silently and do not touch CurrentKey.
		/// </summary>
		private void PartialConstructor()
		{
			if (this.Parent == null) return;
			this.DittaCg18 = this.Parent.DittaCg18;
			this.CodProgPd68 = this.Parent.CodProg;
		}

		/// <summary>
		/// Runs from the Descr setter after the field is stored and before OnPropertyChanged fires,
		/// so listeners already see the language set updated. It hands the helper the current
		/// Idprov and IdEntityWithDescriptions. If Descr is set before Idprov, the helper receives
		/// the older Idprov.
		/// </summary>
		private void PostSet_Descr(string value)
		{
			DescrizioniLinguaPDHelper.InsertOrUpdateDescription(this.DescrizioniLingua, value, this.Idprov, this.IdEntityWithDescriptions, true);
		}

		#endregion Private Methods

		#region Constructors

		/// <summary>
		/// TypeDescriptor does not read MetadataType on its own. Registering this provider makes
		/// TypeDescriptor-based property lookups on AttivitaProgettoPD also return the attributes
		/// declared on AttivitaProgettoPD_Validations. The CLR runs this once per application
		/// domain, before the first instance is created.
		/// </summary>
		static AttivitaProgettoPD()
		{
			TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(AttivitaProgettoPD), typeof(AttivitaProgettoPD_Validations)), typeof(AttivitaProgettoPD));
		}

		/// <summary>
		/// Steps run in this order: store the fixed id, build and register the language set, then
		/// pull key parts from a parent if one exists. An instance created by
		/// DataContractSerializer skips this constructor, so all three values then come only from
		/// the serialized data members.
		/// </summary>
		public AttivitaProgettoPD()
		{
			// Assigned to the field rather than through the private setter, so a half-built object
			// raises no change events. The number is used as it stands.
			this._idEntityWithDescriptions = 3202;
			// The internal setter registers the new set with AddChildrenCollection. Because the
			// field is still null here, nothing is removed first.
			this.DescrizioniLingua = new DescrizioneLinguaPDSet(this);
			// Runs last, so any key parts it copies are stored after the language set exists. It
			// does nothing when no parent is attached at this point.
			PartialConstructor();
		}

		#endregion Constructors

		#region Properties

		/// <summary>
		/// Like every plain property here, the setter compares with object.Equals and returns
		/// silently when the values are equal. For strings that comparison is ordinal and
		/// case-sensitive, so changing "ab" to "AB" counts as a change and notifies. Mandatory and
		/// MaxTextLength mark the value for validation only: the setter stores a longer or null
		/// string as given.
		/// </summary>
		[DataMember]
		[Mandatory]
		[MaxTextLength(4)]
		public string AlivaCg28
		{
			get { return this._alivaCg28; }
			set { if (!object.Equals(value, this._alivaCg28)) { this.OnPropertyChanging("AlivaCg28"); this._alivaCg28 = value; this.OnPropertyChanged("AlivaCg28"); } }
		}

		[DataMember]
		[MaxTextLength(4)]
		public string AlivacompCg28
		{
			get { return this._alivacompCg28; }
			set { if (!object.Equals(value, this._alivacompCg28)) { this.OnPropertyChanging("AlivacompCg28"); this._alivacompCg28 = value; this.OnPropertyChanged("AlivacompCg28"); } }
		}

		[DataMember]
		[MaxTextLength(4)]
		public string AlivaridCg28
		{
			get { return this._alivaridCg28; }
			set { if (!object.Equals(value, this._alivaridCg28)) { this.OnPropertyChanging("AlivaridCg28"); this._alivaridCg28 = value; this.OnPropertyChanged("AlivaridCg28"); } }
		}

		/// <summary>
		/// For nullable numbers, null to null is no change, while null to 0 or 0 to null is a
		/// change that raises both notifications.
		/// </summary>
		[DataMember]
		[WellFormedNumber(8, 0)]
		public decimal? CliforCg44
		{
			get { return this._cliforCg44; }
			set { if (!object.Equals(value, this._cliforCg44)) { this.OnPropertyChanging("CliforCg44"); this._cliforCg44 = value; this.OnPropertyChanged("CliforCg44"); } }
		}

		[DataMember]
		[MaxTextLength(10)]
		public string CmeacqesCg24
		{
			get { return this._cmeacqesCg24; }
			set { if (!object.Equals(value, this._cmeacqesCg24)) { this.OnPropertyChanging("CmeacqesCg24"); this._cmeacqesCg24 = value; this.OnPropertyChanged("CmeacqesCg24"); } }
		}

		[DataMember]
		[MaxTextLength(10)]
		public string CmeacqitCg24
		{
			get { return this._cmeacqitCg24; }
			set { if (!object.Equals(value, this._cmeacqitCg24)) { this.OnPropertyChanging("CmeacqitCg24"); this._cmeacqitCg24 = value; this.OnPropertyChanged("CmeacqitCg24"); } }
		}

		[DataMember]
		[MaxTextLength(10)]
		public string CmevenesCg24
		{
			get { return this._cmevenesCg24; }
			set { if (!object.Equals(value, this._cmevenesCg24)) { this.OnPropertyChanging("CmevenesCg24"); this._cmevenesCg24 = value; this.OnPropertyChanged("CmevenesCg24"); } }
		}

		[DataMember]
		[MaxTextLength(10)]
		public string CmevenitCg24
		{
			get { return this._cmevenitCg24; }
			set { if (!object.Equals(value, this._cmevenitCg24)) { this.OnPropertyChanging("CmevenitCg24"); this._cmevenitCg24 = value; this.OnPropertyChanged("CmevenitCg24"); } }
		}

		/// <summary>
		/// One of the three key parts. Its public setter does not touch CurrentKey; a key bound to
		/// this entity reads CodAttivita back through EntityOwner, so the key still sees the new
		/// value.
		/// </summary>
		[DataMember]
		[Mandatory]
		[MaxTextLength(25)]
		public string CodAttivita
		{
			get { return this._codAttivita; }
			set { if (!object.Equals(value, this._codAttivita)) { this.OnPropertyChanging("CodAttivita"); this._codAttivita = value; this.OnPropertyChanged("CodAttivita"); } }
		}

		/// <summary>
		/// The getter reads the parent's "CodProg" by name through GetPropertyValue. The string
		/// cast accepts null but throws InvalidCastException for any other type. Outside this class
		/// the property is internal and can only be read; changes come through Parent,
		/// PartialConstructor or the nested key.
		/// </summary>
		[DataMember]
		[Mandatory]
		[MaxTextLength(25)]
		internal string CodProgPd68
		{
			get { return (this.Parent != null)? (string)this.Parent.GetPropertyValue("CodProg") : this._codProgPd68; }
			// Notifies and updates the key only when the value differs and no parent is attached.
			// Every other case lands in the else branch and only stores the field. That happens
			// when the value is unchanged, and also when a parent is attached, where the stored
			// value is hidden by the getter until the parent is removed.
			private set
			{
				if (!object.Equals(value, this._codProgPd68) && this.Parent == null)
				{
					this.OnPropertyChanging("CodProgPd68");
					// The field is stored before CurrentKey is updated. If the key is bound to
					// this entity, its setter calls back into this setter; the field already
					// equals value, so that reentrant call takes the else branch and the loop
					// stops after one round.
					this._codProgPd68 = value;
					this.CurrentKey.CodProgPd68 = value;
					this.OnPropertyChanged("CodProgPd68");
				}
				else
				{
					this._codProgPd68 = value;
				}
			}
		}

		[DataMember]
		[MaxTextLength(5)]
		public string CodQualPd04
		{
			get { return this._codQualPd04; }
			set { if (!object.Equals(value, this._codQualPd04)) { this.OnPropertyChanging("CodQualPd04"); this._codQualPd04 = value; this.OnPropertyChanged("CodQualPd04"); } }
		}

		[DataMember]
		[MaxTextLength(5)]
		public string CodRepPd07
		{
			get { return this._codRepPd07; }
			set { if (!object.Equals(value, this._codRepPd07)) { this.OnPropertyChanging("CodRepPd07"); this._codRepPd07 = value; this.OnPropertyChanged("CodRepPd07"); } }
		}

		[DataMember]
		[MaxTextLength(5)]
		public string CodRespPd06
		{
			get { return this._codRespPd06; }
			set { if (!object.Equals(value, this._codRespPd06)) { this.OnPropertyChanging("CodRespPd06"); this._codRespPd06 = value; this.OnPropertyChanged("CodRespPd06"); } }
		}

		[DataMember]
		[MaxTextLength(10)]
		public string ContoantattCg24
		{
			get { return this._contoantattCg24; }
			set { if (!object.Equals(value, this._contoantattCg24)) { this.OnPropertyChanging("ContoantattCg24"); this._contoantattCg24 = value; this.OnPropertyChanged("ContoantattCg24"); } }
		}

		[DataMember]
		[MaxTextLength(10)]
		public string ContoantpasCg24
		{
			get { return this._contoantpasCg24; }
			set { if (!object.Equals(value, this._contoantpasCg24)) { this.OnPropertyChanging("ContoantpasCg24"); this._contoantpasCg24 = value; this.OnPropertyChanged("ContoantpasCg24"); } }
		}

		[DataMember]
		[MaxTextLength(10)]
		public string ContoattCg24
		{
			get { return this._contoattCg24; }
			set { if (!object.Equals(value, this._contoattCg24)) { this.OnPropertyChanging("ContoattCg24"); this._contoattCg24 = value; this.OnPropertyChanged("ContoattCg24"); } }
		}

		[DataMember]
		[MaxTextLength(10)]
		public string ContopasCg24
		{
			get { return this._contopasCg24; }
			set { if (!object.Equals(value, this._contopasCg24)) { this.OnPropertyChanging("ContopasCg24"); this._contopasCg24 = value; this.OnPropertyChanged("ContopasCg24"); } }
		}

		/// <summary>
		/// Decimal equality compares numeric value, not scale. With 1.0m stored, assigning 1.00m
		/// counts as equal, so nothing is stored and the field keeps 1.0m. WellFormedNumber is not
		/// checked by this setter.
		/// </summary>
		[DataMember]
		[WellFormedNumber(17, 6)]
		public decimal? Costoeffettivo
		{
			get { return this._costoeffettivo; }
			set { if (!object.Equals(value, this._costoeffettivo)) { this.OnPropertyChanging("Costoeffettivo"); this._costoeffettivo = value; this.OnPropertyChanged("Costoeffettivo"); } }
		}

		[DataMember]
		[WellFormedNumber(17, 6)]
		public decimal? Costoorario
		{
			get { return this._costoorario; }
			set { if (!object.Equals(value, this._costoorario)) { this.OnPropertyChanging("Costoorario"); this._costoorario = value; this.OnPropertyChanged("Costoorario"); } }
		}

		[DataMember]
		[WellFormedNumber(17, 6)]
		public decimal? Costoordinato
		{
			get { return this._costoordinato; }
			set { if (!object.Equals(value, this._costoordinato)) { this.OnPropertyChanging("Costoordinato"); this._costoordinato = value; this.OnPropertyChanged("Costoordinato"); } }
		}

		[DataMember]
		[WellFormedNumber(17, 6)]
		public decimal? Costoprevcalc
		{
			get { return this._costoprevcalc; }
			set { if (!object.Equals(value, this._costoprevcalc)) { this.OnPropertyChanging("Costoprevcalc"); this._costoprevcalc = value; this.OnPropertyChanged("Costoprevcalc"); } }
		}

		[DataMember]
		[WellFormedNumber(17, 6)]
		public decimal? Costoprevman
		{
			get { return this._costoprevman; }
			set { if (!object.Equals(value, this._costoprevman)) { this.OnPropertyChanging("Costoprevman"); this._costoprevman = value; this.OnPropertyChanged("Costoprevman"); } }
		}

		[DataMember]
		[MaxTextLength(10)]
		public string CreacqesCg24
		{
			get { return this._creacqesCg24; }
			set { if (!object.Equals(value, this._creacqesCg24)) { this.OnPropertyChanging("CreacqesCg24"); this._creacqesCg24 = value; this.OnPropertyChanged("CreacqesCg24"); } }
		}

		[DataMember]
		[MaxTextLength(10)]
		public string CreacqitCg24
		{
			get { return this._creacqitCg24; }
			set { if (!object.Equals(value, this._creacqitCg24)) { this.OnPropertyChanging("CreacqitCg24"); this._creacqitCg24 = value; this.OnPropertyChanged("CreacqitCg24"); } }
		}

		[DataMember]
		[MaxTextLength(10)]
		public string CrevenesCg24
		{
			get { return this._crevenesCg24; }
			set { if (!object.Equals(value, this._crevenesCg24)) { this.OnPropertyChanging("CrevenesCg24"); this._crevenesCg24 = value; this.OnPropertyChanged("CrevenesCg24"); } }
		}

		[DataMember]
		[MaxTextLength(10)]
		public string CrevenitCg24
		{
			get { return this._crevenitCg24; }
			set { if (!object.Equals(value, this._crevenitCg24)) { this.OnPropertyChanging("CrevenitCg24"); this._crevenitCg24 = value; this.OnPropertyChanged("CrevenitCg24"); } }
		}

		/// <summary>
		/// DateTime equality compares ticks only and ignores Kind. Assigning the same ticks with a
		/// different Kind is treated as no change, so the old value and its Kind stay.
		/// </summary>
		[DataMember]
		public DateTime? Datafineff
		{
			get { return this._datafineff; }
			set { if (!object.Equals(value, this._datafineff)) { this.OnPropertyChanging("Datafineff"); this._datafineff = value; this.OnPropertyChanged("Datafineff"); } }
		}

		[DataMember]
		public DateTime? Datafinpian
		{
			get { return this._datafinpian; }
			set { if (!object.Equals(value, this._datafinpian)) { this.OnPropertyChanging("Datafinpian"); this._datafinpian = value; this.OnPropertyChanged("Datafinpian"); } }
		}

		[DataMember]
		public DateTime? Datafinprev
		{
			get { return this._datafinprev; }
			set { if (!object.Equals(value, this._datafinprev)) { this.OnPropertyChanging("Datafinprev"); this._datafinprev = value; this.OnPropertyChanged("Datafinprev"); } }
		}

		[DataMember]
		public DateTime? Datainizeff
		{
			get { return this._datainizeff; }
			set { if (!object.Equals(value, this._datainizeff)) { this.OnPropertyChanging("Datainizeff"); this._datainizeff = value; this.OnPropertyChanged("Datainizeff"); } }
		}

		[DataMember]
		public DateTime? Datainizpian
		{
			get { return this._datainizpian; }
			set { if (!object.Equals(value, this._datainizpian)) { this.OnPropertyChanging("Datainizpian"); this._datainizpian = value; this.OnPropertyChanged("Datainizpian"); } }
		}

		[DataMember]
		public DateTime? Datainizprev
		{
			get { return this._datainizprev; }
			set { if (!object.Equals(value, this._datainizprev)) { this.OnPropertyChanging("Datainizprev"); this._datainizprev = value; this.OnPropertyChanged("Datainizprev"); } }
		}

		/// <summary>
		/// Its setter, alone among the plain properties, runs an extra step. MaxTextLength(72) is
		/// not enforced here, and a null Descr is passed on to the description helper as null.
		/// </summary>
		[DataMember]
		[MaxTextLength(72)]
		public string Descr
		{
			get { return this._descr; }
			// PostSet_Descr sits between the store and OnPropertyChanged. Moving it after the
			// notification would let listeners observe Descr changed while DescrizioniLingua still
			// holds the old text.
			set { if (!object.Equals(value, this._descr)) { this.OnPropertyChanging("Descr"); this._descr = value; this.PostSet_Descr(value); this.OnPropertyChanged("Descr"); } }
		}

		[DataMember]
		[MaxTextLength(4000)]
		public string Descrestesa
		{
			get { return this._descrestesa; }
			set { if (!object.Equals(value, this._descrestesa)) { this.OnPropertyChanging("Descrestesa"); this._descrestesa = value; this.OnPropertyChanged("Descrestesa"); } }
		}

		/// <summary>
		/// While a parent is attached, the value comes from the parent's "DittaCg18". The unboxing
		/// cast needs that object to be a boxed decimal; a null or any other boxed type throws.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(5, 0)]
		internal decimal DittaCg18
		{
			get { return (this.Parent != null)? (decimal)this.Parent.GetPropertyValue("DittaCg18") : this._dittaCg18; }
			// Follows the same rules as the CodProgPd68 setter: it notifies and updates CurrentKey
			// only without a parent and on a real change. The field is stored before the key, so a
			// bound key's callback ends in the else branch.
			private set
			{
				if (!object.Equals(value, this._dittaCg18) && this.Parent == null)
				{
					this.OnPropertyChanging("DittaCg18");
					this._dittaCg18 = value;
					this.CurrentKey.DittaCg18 = value;
					this.OnPropertyChanged("DittaCg18");
				}
				else
				{
					this._dittaCg18 = value;
				}
			}
		}

		[DataMember]
		[WellFormedNumber(7, 0)]
		public decimal? Duratagg
		{
			get { return this._duratagg; }
			set { if (!object.Equals(value, this._duratagg)) { this.OnPropertyChanging("Duratagg"); this._duratagg = value; this.OnPropertyChanged("Duratagg"); } }
		}

		[DataMember]
		[MaxTextLength(2)]
		public string Esclst1Mg82
		{
			get { return this._esclst1Mg82; }
			set { if (!object.Equals(value, this._esclst1Mg82)) { this.OnPropertyChanging("Esclst1Mg82"); this._esclst1Mg82 = value; this.OnPropertyChanged("Esclst1Mg82"); } }
		}

		[DataMember]
		[MaxTextLength(2)]
		public string Esclst2Mg82
		{
			get { return this._esclst2Mg82; }
			set { if (!object.Equals(value, this._esclst2Mg82)) { this.OnPropertyChanging("Esclst2Mg82"); this._esclst2Mg82 = value; this.OnPropertyChanged("Esclst2Mg82"); } }
		}

		[DataMember]
		[MaxTextLength(2)]
		public string Esclst3Mg82
		{
			get { return this._esclst3Mg82; }
			set { if (!object.Equals(value, this._esclst3Mg82)) { this.OnPropertyChanging("Esclst3Mg82"); this._esclst3Mg82 = value; this.OnPropertyChanged("Esclst3Mg82"); } }
		}

		[DataMember]
		[MaxTextLength(2)]
		public string Esclst4Mg82
		{
			get { return this._esclst4Mg82; }
			set { if (!object.Equals(value, this._esclst4Mg82)) { this.OnPropertyChanging("Esclst4Mg82"); this._esclst4Mg82 = value; this.OnPropertyChanged("Esclst4Mg82"); } }
		}

		[DataMember]
		[WellFormedNumber(6, 0)]
		public decimal? Fabbore
		{
			get { return this._fabbore; }
			set { if (!object.Equals(value, this._fabbore)) { this.OnPropertyChanging("Fabbore"); this._fabbore = value; this.OnPropertyChanged("Fabbore"); } }
		}

		/// <summary>
		/// Non-nullable byte flags always hold a value, so Mandatory can never see them empty. An
		/// unset flag simply reads 0.
		/// </summary>
		[DataMember]
		[Mandatory]
		public byte FlgContribinteg
		{
			get { return this._flgContribinteg; }
			set { if (!object.Equals(value, this._flgContribinteg)) { this.OnPropertyChanging("FlgContribinteg"); this._flgContribinteg = value; this.OnPropertyChanged("FlgContribinteg"); } }
		}

		[DataMember]
		[Mandatory]
		public byte FlgContribprev
		{
			get { return this._flgContribprev; }
			set { if (!object.Equals(value, this._flgContribprev)) { this.OnPropertyChanging("FlgContribprev"); this._flgContribprev = value; this.OnPropertyChanged("FlgContribprev"); } }
		}

		/// <summary>
		/// This flag is a decimal rather than a byte, so assigning 1 and 1.0m count as the same
		/// value and do not notify.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public decimal FlgEsclscpiede
		{
			get { return this._flgEsclscpiede; }
			set { if (!object.Equals(value, this._flgEsclscpiede)) { this.OnPropertyChanging("FlgEsclscpiede"); this._flgEsclscpiede = value; this.OnPropertyChanged("FlgEsclscpiede"); } }
		}

		[DataMember]
		[WellFormedNumber(1, 0)]
		public decimal? FlgIvacomp
		{
			get { return this._flgIvacomp; }
			set { if (!object.Equals(value, this._flgIvacomp)) { this.OnPropertyChanging("FlgIvacomp"); this._flgIvacomp = value; this.OnPropertyChanged("FlgIvacomp"); } }
		}

		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public decimal FlgIvarid
		{
			get { return this._flgIvarid; }
			set { if (!object.Equals(value, this._flgIvarid)) { this.OnPropertyChanging("FlgIvarid"); this._flgIvarid = value; this.OnPropertyChanged("FlgIvarid"); } }
		}

		[DataMember]
		[Mandatory]
		public byte FlgRitacc
		{
			get { return this._flgRitacc; }
			set { if (!object.Equals(value, this._flgRitacc)) { this.OnPropertyChanging("FlgRitacc"); this._flgRitacc = value; this.OnPropertyChanged("FlgRitacc"); } }
		}

		[DataMember]
		[Mandatory]
		public System.Guid Guid
		{
			get { return this._guid; }
			set { if (!object.Equals(value, this._guid)) { this.OnPropertyChanging("Guid"); this._guid = value; this.OnPropertyChanged("Guid"); } }
		}

		/// <summary>
		/// Read-only from outside the class. The constructor fills the backing field directly, and
		/// the value is serialized as a data member.
		/// </summary>
		[DataMember]
		public int? IdEntityWithDescriptions
		{
			get { return this._idEntityWithDescriptions; }
			private set { if (!object.Equals(value, this._idEntityWithDescriptions)) { this.OnPropertyChanging("IdEntityWithDescriptions"); this._idEntityWithDescriptions = value; this.OnPropertyChanged("IdEntityWithDescriptions"); } }
		}

		[DataMember]
		[WellFormedNumber(12, 0)]
		public decimal? IdmediaCg99
		{
			get { return this._idmediaCg99; }
			set { if (!object.Equals(value, this._idmediaCg99)) { this.OnPropertyChanging("IdmediaCg99"); this._idmediaCg99 = value; this.OnPropertyChanged("IdmediaCg99"); } }
		}

		/// <summary>
		/// Changing Idprov does not update DescrizioniLingua. Only a later Descr change passes the
		/// new value to the helper.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(10, 0)]
		public int Idprov
		{
			get { return this._idprov; }
			set { if (!object.Equals(value, this._idprov)) { this.OnPropertyChanging("Idprov"); this._idprov = value; this.OnPropertyChanged("Idprov"); } }
		}

		[DataMember]
		[WellFormedNumber(17, 6)]
		public decimal? Impeff
		{
			get { return this._impeff; }
			set { if (!object.Equals(value, this._impeff)) { this.OnPropertyChanging("Impeff"); this._impeff = value; this.OnPropertyChanged("Impeff"); } }
		}

		[DataMember]
		[WellFormedNumber(17, 6)]
		public decimal? Impord
		{
			get { return this._impord; }
			set { if (!object.Equals(value, this._impord)) { this.OnPropertyChanging("Impord"); this._impord = value; this.OnPropertyChanged("Impord"); } }
		}

		[DataMember]
		[Mandatory]
		[WellFormedNumber(17, 6)]
		public decimal Importo
		{
			get { return this._importo; }
			set { if (!object.Equals(value, this._importo)) { this.OnPropertyChanging("Importo"); this._importo = value; this.OnPropertyChanged("Importo"); } }
		}

		[DataMember]
		[WellFormedNumber(14, 3)]
		public decimal? Importoval
		{
			get { return this._importoval; }
			set { if (!object.Equals(value, this._importoval)) { this.OnPropertyChanging("Importoval"); this._importoval = value; this.OnPropertyChanged("Importoval"); } }
		}

		[DataMember]
		[WellFormedNumber(17, 6)]
		public decimal? Impprevcalc
		{
			get { return this._impprevcalc; }
			set { if (!object.Equals(value, this._impprevcalc)) { this.OnPropertyChanging("Impprevcalc"); this._impprevcalc = value; this.OnPropertyChanged("Impprevcalc"); } }
		}

		[DataMember]
		[WellFormedNumber(2, 0)]
		public decimal? IndAttivita
		{
			get { return this._indAttivita; }
			set { if (!object.Equals(value, this._indAttivita)) { this.OnPropertyChanging("IndAttivita"); this._indAttivita = value; this.OnPropertyChanged("IndAttivita"); } }
		}

		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal IndCalcprezzo
		{
			get { return this._indCalcprezzo; }
			set { if (!object.Equals(value, this._indCalcprezzo)) { this.OnPropertyChanging("IndCalcprezzo"); this._indCalcprezzo = value; this.OnPropertyChanged("IndCalcprezzo"); } }
		}

		[DataMember]
		[WellFormedNumber(4, 0)]
		public decimal? Numrisorse
		{
			get { return this._numrisorse; }
			set { if (!object.Equals(value, this._numrisorse)) { this.OnPropertyChanging("Numrisorse"); this._numrisorse = value; this.OnPropertyChanged("Numrisorse"); } }
		}

		[DataMember]
		[WellFormedNumber(5, 2)]
		public decimal? Perccompl
		{
			get { return this._perccompl; }
			set { if (!object.Equals(value, this._perccompl)) { this.OnPropertyChanging("Perccompl"); this._perccompl = value; this.OnPropertyChanged("Perccompl"); } }
		}

		[DataMember]
		[WellFormedNumber(5, 2)]
		public decimal? Percmargine
		{
			get { return this._percmargine; }
			set { if (!object.Equals(value, this._percmargine)) { this.OnPropertyChanging("Percmargine"); this._percmargine = value; this.OnPropertyChanged("Percmargine"); } }
		}

		[DataMember]
		[WellFormedNumber(1, 0)]
		public decimal? TipocfCg44
		{
			get { return this._tipocfCg44; }
			set { if (!object.Equals(value, this._tipocfCg44)) { this.OnPropertyChanging("TipocfCg44"); this._tipocfCg44 = value; this.OnPropertyChanged("TipocfCg44"); } }
		}

		[DataMember]
		[MaxTextLength(4)]
		public string ValutaCg08
		{
			get { return this._valutaCg08; }
			set { if (!object.Equals(value, this._valutaCg08)) { this.OnPropertyChanging("ValutaCg08"); this._valutaCg08 = value; this.OnPropertyChanged("ValutaCg08"); } }
		}

		/// <summary>
		/// Casts the base key to the nested key type. Both CreateKey overrides below produce that
		/// type, so the cast holds for keys built through them.
		/// </summary>
		public AttivitaProgettoPD.AttivitaProgettoPDKey CurrentKey
		{
			get { return (AttivitaProgettoPDKey)((IEntityWithKey)this).CurrentKey; }
		}

		[InternalMultipleRelation()]
		[DataMember]
		public DescrizioneLinguaPDSet DescrizioniLingua
		{
			// The getter never returns null. If the field is null, for example after the internal
			// setter stored null, the next read builds a fresh set tied to this entity and
			// registers it as a child collection.
			get
			{
				if (this._descrizioniLingua == null)
				{
					this._descrizioniLingua = new DescrizioneLinguaPDSet(this);
					this.AddChildrenCollection(this._descrizioniLingua);
				}
				return this._descrizioniLingua;
			}
			internal set
			{
				if (!object.Equals(value, this._descrizioniLingua))
				{
					this.OnPropertyChanging("DescrizioniLingua");
					// The old set is unregistered before the swap, so the entity stops tracking it
					// as a child. The new set is registered right after.
					if (this._descrizioniLingua != null) { this.RemoveChildrenCollection(this._descrizioniLingua); }
					this._descrizioniLingua = value;
					this.AddChildrenCollection(this._descrizioniLingua);
					this.OnPropertyChanged("DescrizioniLingua");
				}
			}
		}

		/// <summary>
		/// Reads ParentEntity through IEntity and returns it only if it is a ProgettoPD; any other
		/// parent type reads as null here. The key-part getters test this property, so they then
		/// fall back to their local fields.
		/// </summary>
		[DataMember]
		public ProgettoPD Parent
		{
			get { return ((IEntity)this).ParentEntity as ProgettoPD; }
			internal set
			{
				// The setter does nothing when the same parent is assigned again, so no
				// notifications fire and nothing is copied.
				if (!object.Equals(value, ((IEntity)this).ParentEntity))
				{
					this.OnPropertyChanging("Parent");
					((IEntity)this).ParentEntity = value;
					if (value != null)
					{
						// ParentEntity is already set at this point, so the private setters take
						// their else branch: they copy the parent's values into the fields
						// silently, without touching CurrentKey. Setting Parent to null skips this
						// copy and keeps the last values. For example, after attaching a parent
						// whose CodProg is "P1" and then detaching it, CodProgPd68 still returns
						// "P1" from the field.
						this.CodProgPd68 = (string)this.Parent.GetPropertyValue("CodProg");
						this.DittaCg18 = (decimal)this.Parent.GetPropertyValue("DittaCg18");
					}
					this.OnPropertyChanged("Parent");
				}
			}
		}

		#endregion Properties

		#region Methods

		/// <summary>
		/// Checks run in this order: base.Equals, then the three key parts, then
		/// CustomEqualityEvaluationForAddedItems, then an optional extension hook. The cast on the
		/// following lines happens only after base.Equals has accepted obj.
		/// </summary>
		public override bool Equals(object obj)
		{
			if (!base.Equals(obj))
			{
				return false;
			}
			AttivitaProgettoPD target = (AttivitaProgettoPD)obj;
			// The comparison goes through the properties, so an entity with a parent compares its
			// parent's CodProg and DittaCg18, not its own fields. Two children of the same parent
			// with equal CodAttivita pass this step even if their stored fields differ.
			if (!object.Equals(this.CodAttivita, target.CodAttivita) || !object.Equals(this.CodProgPd68, target.CodProgPd68) || !object.Equals(this.DittaCg18, target.DittaCg18))
			{
				return false;
			}
			if(!base.CustomEqualityEvaluationForAddedItems(target))
			{
				return false;
			}
			// The hook applies only when the runtime instance implements
			// ICanExtendEntityEquals<AttivitaProgettoPD>. Otherwise the key check above decides,
			// and the method returns true.
			var extendibilityObj = (this as ICanExtendEntityEquals<AttivitaProgettoPD>);
			if (extendibilityObj == null)
				return true;
			else
				return extendibilityObj.ExtendEquals(target);
		}

		public override int GetHashCode()
		{
			// XORs the hashes of the three key values, using 0 for a null string. For example,
			// CodAttivita "A", CodProgPd68 null and DittaCg18 1m give "A".GetHashCode() ^ 0 ^
			// 1m.GetHashCode(). Decimal hashing follows value, so 1m and 1.00m hash alike,
			// matching Equals. The result changes when a key part or the attached parent changes,
			// so an entity should not be altered while it sits in a hash-based collection.
			int result = (((this.CodAttivita != null)? this.CodAttivita.GetHashCode() : 0) ^ ((this.CodProgPd68 != null)? this.CodProgPd68.GetHashCode() : 0) ^ this.DittaCg18.GetHashCode());
			// When the same extension hook used by Equals is present, its hash is XORed in, so
			// entities equal under the extended rule can still hash alike.
			var extendibilityObj = (this as ICanExtendEntityEquals<AttivitaProgettoPD>);
			if (extendibilityObj == null)
				return result;
			else
				return result ^ extendibilityObj.ExtendGetHashCode();
		}

		/// <summary>
		/// Two nulls are equal, and a null left side with a non-null right side is unequal. A
		/// non-null left side delegates to Equals, including when the right side is null.
		/// </summary>
		public static bool operator ==(AttivitaProgettoPD obj, AttivitaProgettoPD other)
		{
			return (object)obj == null ? (object)other == null : obj.Equals(other);
		}

		public static bool operator !=(AttivitaProgettoPD obj, AttivitaProgettoPD other)
		{
			// Defined as the negation of == so that both operators always agree, including on null
			// operands.
			return !(obj == other);
		}

		/// <summary>
		/// Builds an unbound key whose three parts live in its own fields until they are assigned.
		/// </summary>
		public override IEntityKey CreateKey()
		{
			return new AttivitaProgettoPDKey();
		}

		/// <summary>
		/// Builds a key bound to the given entity. The cast throws InvalidCastException if the
		/// entity is not an AttivitaProgettoPD.
		/// </summary>
		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new AttivitaProgettoPDKey((AttivitaProgettoPD)currentEntity);
		}

		#endregion Methods

		/// <summary>
		/// Each key part reads through EntityOwner when the key has one, and otherwise from its own
		/// field. Setters write both, so an unbound key keeps its values and a bound key pushes
		/// them into the entity.
		/// </summary>
		[DataContract(IsReference = true)]
		public class AttivitaProgettoPDKey : BaseKey
		{
			#region Fields

			private string _codAttivita;

			private string _codProgPd68;

			private decimal _dittaCg18;

			#endregion Fields

			#region Constructors

			public AttivitaProgettoPDKey()
			{
			}

			/// <summary>
			/// Passes the entity to BaseKey. From then on the getters below read the entity
			/// whenever EntityOwner is non-null.
			/// </summary>
			public AttivitaProgettoPDKey(AttivitaProgettoPD currentEntity) : base(currentEntity)
			{
			}

			#endregion Constructors

			#region Properties

			[DataMember]
			public string CodAttivita
			{
				// A bound key never returns its own field here. If the entity's CodAttivita is
				// changed directly, the key reflects it at once.
				get { return (this.EntityOwner != null) ?((AttivitaProgettoPD)this.EntityOwner).CodAttivita : this._codAttivita; }
				set
				{ 
					// The local field is written even when the key is bound, so it keeps the last
					// value sent through this key if the owner is later cleared.
					this._codAttivita = value; 
					 if(this.EntityOwner != null) 
					 { 
						((AttivitaProgettoPD)this.EntityOwner).CodAttivita = value; 
					 } 
				}
			}

			[DataMember]
			public string CodProgPd68
			{
				// For a bound key this goes through the entity's CodProgPd68 getter, so with a
				// parent attached it returns the parent's CodProg.
				get { return (this.EntityOwner != null) ?((AttivitaProgettoPD)this.EntityOwner).CodProgPd68 : this._codProgPd68; }
				set
				{ 
					this._codProgPd68 = value; 
					 // As a nested type, the key may call the entity's private setter. With a
					 // parent attached, that setter only stores the hidden field, so the value
					 // read back stays the parent's.
					 if(this.EntityOwner != null) 
					 { 
						((AttivitaProgettoPD)this.EntityOwner).CodProgPd68 = value; 
					 } 
				}
			}

			[DataMember]
			public decimal DittaCg18
			{
				get { return (this.EntityOwner != null) ?((AttivitaProgettoPD)this.EntityOwner).DittaCg18 : this._dittaCg18; }
				set
				{ 
					this._dittaCg18 = value; 
					 // Calls the entity's private DittaCg18 setter. That setter in turn updates
					 // this key once, and the callback ends because the entity field already holds
					 // value.
					 if(this.EntityOwner != null) 
					 { 
						((AttivitaProgettoPD)this.EntityOwner).DittaCg18 = value; 
					 } 
				}
			}

			#endregion Properties
		}


		/// <summary>
		/// Names the table and one column per stored property, paired by constant name with
		/// Informations. It has no entries for IdEntityWithDescriptions, DescrizioniLingua or
		/// Parent.
		/// </summary>
		public static class DatabaseInformations
		{
			#region Fields

			public const string TableName = "PD0D_ATTIVITA";

			public const string AlivaCg28 = "PD0D_ALIVA_CG28";

			public const string AlivacompCg28 = "PD0D_ALIVACOMP_CG28";

			public const string AlivaridCg28 = "PD0D_ALIVARID_CG28";

			public const string CliforCg44 = "PD0D_CLIFOR_CG44";

			public const string CmeacqesCg24 = "PD0D_CMEACQES_CG24";

			public const string CmeacqitCg24 = "PD0D_CMEACQIT_CG24";

			public const string CmevenesCg24 = "PD0D_CMEVENES_CG24";

			public const string CmevenitCg24 = "PD0D_CMEVENIT_CG24";

			/// <summary>
			/// CodAttivita, CodProgPd68 and DittaCg18 are the three columns that carry the entity's
			/// key values.
			/// </summary>
			public const string CodAttivita = "PD0D_CODATTIVITA";

			public const string CodProgPd68 = "PD0D_CODPROG_PD68";

			public const string CodQualPd04 = "PD0D_CODQUAL_PD04";

			public const string CodRepPd07 = "PD0D_CODREP_PD07";

			public const string CodRespPd06 = "PD0D_CODRESP_PD06";

			public const string ContoantattCg24 = "PD0D_CONTOANTATT_CG24";

			public const string ContoantpasCg24 = "PD0D_CONTOANTPAS_CG24";

			public const string ContoattCg24 = "PD0D_CONTOATT_CG24";

			public const string ContopasCg24 = "PD0D_CONTOPAS_CG24";

			public const string Costoeffettivo = "PD0D_COSTOEFFETTIVO";

			public const string Costoorario = "PD0D_COSTOORARIO";

			public const string Costoordinato = "PD0D_COSTOORDINATO";

			public const string Costoprevcalc = "PD0D_COSTOPREVCALC";

			public const string Costoprevman = "PD0D_COSTOPREVMAN";

			public const string CreacqesCg24 = "PD0D_CREACQES_CG24";

			public const string CreacqitCg24 = "PD0D_CREACQIT_CG24";

			public const string CrevenesCg24 = "PD0D_CREVENES_CG24";

			public const string CrevenitCg24 = "PD0D_CREVENIT_CG24";

			public const string Datafineff = "PD0D_DATAFINEFF";

			public const string Datafinpian = "PD0D_DATAFINPIAN";

			public const string Datafinprev = "PD0D_DATAFINPREV";

			public const string Datainizeff = "PD0D_DATAINIZEFF";

			public const string Datainizpian = "PD0D_DATAINIZPIAN";

			public const string Datainizprev = "PD0D_DATAINIZPREV";

			public const string Descr = "PD0D_DESCR";

			public const string Descrestesa = "PD0D_DESCRESTESA";

			public const string DittaCg18 = "PD0D_DITTA_CG18";

			public const string Duratagg = "PD0D_DURATAGG";

			public const string Esclst1Mg82 = "PD0D_ESCLST1_MG82";

			public const string Esclst2Mg82 = "PD0D_ESCLST2_MG82";

			public const string Esclst3Mg82 = "PD0D_ESCLST3_MG82";

			public const string Esclst4Mg82 = "PD0D_ESCLST4_MG82";

			public const string Fabbore = "PD0D_FABBORE";

			public const string FlgContribinteg = "PD0D_FLGCONTRIBINTEG";

			public const string FlgContribprev = "PD0D_FLGCONTRIBPREV";

			public const string FlgEsclscpiede = "PD0D_FLGESCLSCPIEDE";

			public const string FlgIvacomp = "PD0D_FLGIVACOMP";

			public const string FlgIvarid = "PD0D_FLGIVARID";

			public const string FlgRitacc = "PD0D_FLGRITACC";

			public const string Guid = "PD0D_GUID";

			public const string IdmediaCg99 = "PD0D_IDMEDIA_CG99";

			public const string Idprov = "PD0D_IDPROV";

			public const string Impeff = "PD0D_IMPEFF";

			public const string Impord = "PD0D_IMPORD";

			public const string Importo = "PD0D_IMPORTO";

			public const string Importoval = "PD0D_IMPORTOVAL";

			public const string Impprevcalc = "PD0D_IMPPREVCALC";

			public const string IndAttivita = "PD0D_INDATTIVITA";

			public const string IndCalcprezzo = "PD0D_INDCALCPREZZO";

			public const string Numrisorse = "PD0D_NUMRISORSE";

			public const string Perccompl = "PD0D_PERCCOMPL";

			public const string Percmargine = "PD0D_PERCMARGINE";

			public const string TipocfCg44 = "PD0D_TIPOCF_CG44";

			public const string ValutaCg08 = "PD0D_VALUTA_CG08";

			#endregion Fields
		}
		/// <summary>
		/// Holds the entity name, the set name and one string per property. Each string matches
		/// exactly the name passed to OnPropertyChanging and OnPropertyChanged by the matching
		/// setter, so these constants can stand in for those literals.
		/// </summary>
		public static class Informations
		{
			#region Fields

			public const string EntityName = "AttivitaProgettoPD";

			public const string EntitySetName = "AttivitaProgettoPDSet";

			public const string AlivaCg28 = "AlivaCg28";

			public const string AlivacompCg28 = "AlivacompCg28";

			public const string AlivaridCg28 = "AlivaridCg28";

			public const string CliforCg44 = "CliforCg44";

			public const string CmeacqesCg24 = "CmeacqesCg24";

			public const string CmeacqitCg24 = "CmeacqitCg24";

			public const string CmevenesCg24 = "CmevenesCg24";

			public const string CmevenitCg24 = "CmevenitCg24";

			public const string CodAttivita = "CodAttivita";

			public const string CodProgPd68 = "CodProgPd68";

			public const string CodQualPd04 = "CodQualPd04";

			public const string CodRepPd07 = "CodRepPd07";

			public const string CodRespPd06 = "CodRespPd06";

			public const string ContoantattCg24 = "ContoantattCg24";

			public const string ContoantpasCg24 = "ContoantpasCg24";

			public const string ContoattCg24 = "ContoattCg24";

			public const string ContopasCg24 = "ContopasCg24";

			public const string Costoeffettivo = "Costoeffettivo";

			public const string Costoorario = "Costoorario";

			public const string Costoordinato = "Costoordinato";

			public const string Costoprevcalc = "Costoprevcalc";

			public const string Costoprevman = "Costoprevman";

			public const string CreacqesCg24 = "CreacqesCg24";

			public const string CreacqitCg24 = "CreacqitCg24";

			public const string CrevenesCg24 = "CrevenesCg24";

			public const string CrevenitCg24 = "CrevenitCg24";

			public const string Datafineff = "Datafineff";

			public const string Datafinpian = "Datafinpian";

			public const string Datafinprev = "Datafinprev";

			public const string Datainizeff = "Datainizeff";

			public const string Datainizpian = "Datainizpian";

			public const string Datainizprev = "Datainizprev";

			public const string Descr = "Descr";

			public const string Descrestesa = "Descrestesa";

			public const string DittaCg18 = "DittaCg18";

			public const string Duratagg = "Duratagg";

			public const string Esclst1Mg82 = "Esclst1Mg82";

			public const string Esclst2Mg82 = "Esclst2Mg82";

			public const string Esclst3Mg82 = "Esclst3Mg82";

			public const string Esclst4Mg82 = "Esclst4Mg82";

			public const string Fabbore = "Fabbore";

			public const string FlgContribinteg = "FlgContribinteg";

			public const string FlgContribprev = "FlgContribprev";

			public const string FlgEsclscpiede = "FlgEsclscpiede";

			public const string FlgIvacomp = "FlgIvacomp";

			public const string FlgIvarid = "FlgIvarid";

			public const string FlgRitacc = "FlgRitacc";

			public const string Guid = "Guid";

			public const string IdEntityWithDescriptions = "IdEntityWithDescriptions";

			public const string IdmediaCg99 = "IdmediaCg99";

			public const string Idprov = "Idprov";

			public const string Impeff = "Impeff";

			public const string Impord = "Impord";

			public const string Importo = "Importo";

			public const string Importoval = "Importoval";

			public const string Impprevcalc = "Impprevcalc";

			public const string IndAttivita = "IndAttivita";

			public const string IndCalcprezzo = "IndCalcprezzo";

			public const string Numrisorse = "Numrisorse";

			public const string Perccompl = "Perccompl";

			public const string Percmargine = "Percmargine";

			public const string TipocfCg44 = "TipocfCg44";

			public const string ValutaCg08 = "ValutaCg08";

			/// <summary>
			/// These two names match the notifications raised by the DescrizioniLingua and Parent
			/// setters. Neither has a column in DatabaseInformations.
			/// </summary>
			public const string DescrizioniLingua = "DescrizioniLingua";

			public const string Parent = "Parent";


			#endregion Fields
		}
	}
}
