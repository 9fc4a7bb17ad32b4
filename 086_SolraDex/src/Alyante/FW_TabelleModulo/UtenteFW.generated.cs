/*
 * Defines the user entity mapped to table FW07_APPUSER. Every property setter compares the new
 * value with the old one using object.Equals and raises OnPropertyChanging, then assigns, then
 * raises OnPropertyChanged, so notifications fire only on a real change. The two external
 * relations, AziendaCO and LinguaCO, copy a value from the related entity into a private-set
 * internal field (DefdittaCg18, CodLinguaMg52), which keeps that column in step with the relation.
 * Equality and hashing rest on Id, with an optional ICanExtendEntityEquals hook. The nested
 * UtenteFWKey reads and writes Id through its owning entity when it has one.
 */
using System;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;
using SolraDex.Alyante.CO_TabelleModulo;


//
// Auto generated DomainEntity
//
namespace SolraDex.Alyante.FW_TabelleModulo {
    /// <summary>
    /// IsReference = true makes the data contract serializer write an instance that is reached more
    /// than once in a graph only once, and restore it as a single object. MetadataType links the
    /// validation attributes declared on UtenteFW_Validations to this class.
    /// </summary>
    [DataContract(IsReference = true)]
    [MetadataType(typeof(UtenteFW_Validations))]
    public class UtenteFW : BaseEntity, IEntityWithTypedKey<UtenteFW.UtenteFWKey> {
    	
        /// <summary>
        /// These are backing fields. Assigning them directly, as the instance constructor does,
        /// skips the change notifications that the properties raise.
        /// </summary>
        private Nullable<int> _agenteMGMg17;
        private string _codice;
        private string _codiceFw06;
        private string _codiceMg01;
        private string _codLinguaMg52;
        private DateTime _datacreazione;
        private Nullable<DateTime> _datafineval;
        private Nullable<decimal> _defdittaCg18;
        private string _descr;
        private Nullable<decimal> _dittaMg17;
        private byte _flgAttivo;
        private byte _flgDitta;
        private byte _flgFirstlog;
        private byte _flgGrp;
        private byte _flgIsadmin;
        private Nullable<byte> _flgRevoke;
        private int _id;
        private Nullable<int> _idpolyedro;
        private string _indEmail;
        private byte _indStartmenu;
        private DateTime _lastpwdchange;
        private string _menutphash;
        private string _pwd;
        private Nullable<int> _temaInterfacciaFw9d;
        private Nullable<int> _temaMainFw9c;
        private Nullable<int> _temaTestataFw9e;
        private string _username;
        private string _winuser;

        /// <summary>
        /// These hold related entities rather than column values. Their setters are the only
        /// writers of DefdittaCg18 and CodLinguaMg52.
        /// </summary>
        private AziendaCO _aziendaCO;
        private LinguaCO _linguaCO;

        /// <summary>
        /// Goes through the property setters rather than the fields, so each timestamp raises its
        /// changing and changed notifications during construction whenever the value differs from
        /// the constant set just before.
        /// </summary>
        private void PartialConstructor() {
            this.Datacreazione = System.DateTime.UtcNow;
            this.Lastpwdchange = System.DateTime.UtcNow;
        }

        //Static Constructor
        static UtenteFW()
        {
            // Registers UtenteFW_Validations as the metadata source for UtenteFW in
            // TypeDescriptor. The attributes declared there then appear when UtenteFW is inspected
            // through TypeDescriptor. The static constructor runs this once per type, before first
            // use.
            System.ComponentModel.TypeDescriptor.AddProviderTransparent(
                new System.ComponentModel.DataAnnotations.AssociatedMetadataTypeTypeDescriptionProvider(typeof(UtenteFW), typeof(UtenteFW_Validations)),
                typeof(UtenteFW));
        }
    	
    	public UtenteFW() {
            // These two fields get a fixed parsed constant without notifications.
            // PartialConstructor then overwrites both with the current UTC time, so a new instance
            // ends up with its creation time, not the constant.
            this._datacreazione = System.DateTime.Parse("1753-01-01 00:00:00Z");
            this._lastpwdchange = System.DateTime.Parse("1753-01-01 00:00:00Z");
    		PartialConstructor();
    	}

        [DataMember()]

        [WellFormedNumber(4,0)]
        public Nullable<int> AgenteMGMg17 {
    		get { return this._agenteMGMg17; }
    		set
    		{
    			// object.Equals boxes both values. Two nulls compare equal, as do two equal
    			// values, so assigning the current value again raises no events. The same compare,
    			// notify, assign and notify pattern repeats in every setter below.
    			if (!object.Equals(value, this._agenteMGMg17))
    			{
    				OnPropertyChanging("AgenteMGMg17");
    				this._agenteMGMg17 = value;
    				OnPropertyChanged("AgenteMGMg17");
    			}
    		}
    	}

        [DataMember()]
        [MaxTextLength(50)]
    	[Mandatory]

        public string Codice {
    		get { return this._codice; }
    		set
    		{
    			if (!object.Equals(value, this._codice))
    			{
    				OnPropertyChanging("Codice");
    				this._codice = value;
    				OnPropertyChanged("Codice");
    			}
    		}
    	}

        [DataMember()]
        [MaxTextLength(10)]
    	[Mandatory]

        public string CodiceFw06 {
    		get { return this._codiceFw06; }
    		set
    		{
    			if (!object.Equals(value, this._codiceFw06))
    			{
    				OnPropertyChanging("CodiceFw06");
    				this._codiceFw06 = value;
    				OnPropertyChanged("CodiceFw06");
    			}
    		}
    	}

        [MaxTextLength(2)]

        [DataMember()]
        public string CodiceMg01 {
    		get { return this._codiceMg01; }
    		set
    		{
    			if (!object.Equals(value, this._codiceMg01))
    			{
    				OnPropertyChanging("CodiceMg01");
    				this._codiceMg01 = value;
    				OnPropertyChanged("CodiceMg01");
    			}
    		}
    	}

        [DataMember()]
        [MaxTextLength(4)]
        internal string CodLinguaMg52 {
    		get { return this._codLinguaMg52; }
    		private set
    		{
    			if (!object.Equals(value, this._codLinguaMg52))
    			{
    				OnPropertyChanging("CodLinguaMg52");
    				this._codLinguaMg52 = value;
    				OnPropertyChanged("CodLinguaMg52");
    			}
    		}
    	}

        [DataMember()]

        [Mandatory]
        public DateTime Datacreazione {
    		get { return this._datacreazione; }
    		set
    		{
    			if (!object.Equals(value, this._datacreazione))
    			{
    				OnPropertyChanging("Datacreazione");
    				this._datacreazione = value;
    				OnPropertyChanged("Datacreazione");
    			}
    		}
    	}

        [DataMember()]

        public Nullable<DateTime> Datafineval {
    		get { return this._datafineval; }
    		set
    		{
    			if (!object.Equals(value, this._datafineval))
    			{
    				OnPropertyChanging("Datafineval");
    				this._datafineval = value;
    				OnPropertyChanged("Datafineval");
    			}
    		}
    	}

        [DataMember()]

        [WellFormedNumber(5,0)]
        internal Nullable<decimal> DefdittaCg18 {
    		get { return this._defdittaCg18; }
    		private set
    		{
    			if (!object.Equals(value, this._defdittaCg18))
    			{
    				OnPropertyChanging("DefdittaCg18");
    				this._defdittaCg18 = value;
    				OnPropertyChanged("DefdittaCg18");
    			}
    		}
    	}

        [DataMember()]
        [MaxTextLength(64)]

        public string Descr {
    		get { return this._descr; }
    		set
    		{
    			if (!object.Equals(value, this._descr))
    			{
    				OnPropertyChanging("Descr");
    				this._descr = value;
    				OnPropertyChanged("Descr");
    			}
    		}
    	}

        [DataMember()]

        [WellFormedNumber(5,0)]
        public Nullable<decimal> DittaMg17 {
    		get { return this._dittaMg17; }
    		set
    		{
    			if (!object.Equals(value, this._dittaMg17))
    			{
    				OnPropertyChanging("DittaMg17");
    				this._dittaMg17 = value;
    				OnPropertyChanged("DittaMg17");
    			}
    		}
    	}

        [DataMember()]
    	[Mandatory]

        public byte FlgAttivo {
    		get { return this._flgAttivo; }
    		set
    		{
    			if (!object.Equals(value, this._flgAttivo))
    			{
    				OnPropertyChanging("FlgAttivo");
    				this._flgAttivo = value;
    				OnPropertyChanged("FlgAttivo");
    			}
    		}
    	}

        [DataMember()]
    	[Mandatory]
        public byte FlgDitta {
    		get { return this._flgDitta; }
    		set
    		{
    			if (!object.Equals(value, this._flgDitta))
    			{
    				OnPropertyChanging("FlgDitta");
    				this._flgDitta = value;
    				OnPropertyChanged("FlgDitta");
    			}
    		}
    	}

        [DataMember()]
    	[Mandatory]
        public byte FlgFirstlog {
    		get { return this._flgFirstlog; }
    		set
    		{
    			if (!object.Equals(value, this._flgFirstlog))
    			{
    				OnPropertyChanging("FlgFirstlog");
    				this._flgFirstlog = value;
    				OnPropertyChanged("FlgFirstlog");
    			}
    		}
    	}

        [DataMember()]
    	[Mandatory]
        public byte FlgGrp {
    		get { return this._flgGrp; }
    		set
    		{
    			if (!object.Equals(value, this._flgGrp))
    			{
    				OnPropertyChanging("FlgGrp");
    				this._flgGrp = value;
    				OnPropertyChanged("FlgGrp");
    			}
    		}
    	}

        [DataMember()]
    	[Mandatory]
        public byte FlgIsadmin {
    		get { return this._flgIsadmin; }
    		set
    		{
    			if (!object.Equals(value, this._flgIsadmin))
    			{
    				OnPropertyChanging("FlgIsadmin");
    				this._flgIsadmin = value;
    				OnPropertyChanged("FlgIsadmin");
    			}
    		}
    	}

        [DataMember()]

        public Nullable<byte> FlgRevoke {
    		get { return this._flgRevoke; }
    		set
    		{
    			if (!object.Equals(value, this._flgRevoke))
    			{
    				OnPropertyChanging("FlgRevoke");
    				this._flgRevoke = value;
    				OnPropertyChanged("FlgRevoke");
    			}
    		}
    	}

        [DataMember()]

        [WellFormedNumber(10,0)]
    	[Mandatory]
        public int Id {
    		get { return this._id; }
    		set
    		{
    			if (!object.Equals(value, this._id))
    			{
    				OnPropertyChanging("Id");
    				this._id = value;
    				OnPropertyChanged("Id");
    			}
    		}
    	}

        [DataMember()]

        [WellFormedNumber(10,0)]
        public Nullable<int> Idpolyedro {
    		get { return this._idpolyedro; }
    		set
    		{
    			if (!object.Equals(value, this._idpolyedro))
    			{
    				OnPropertyChanging("Idpolyedro");
    				this._idpolyedro = value;
    				OnPropertyChanged("Idpolyedro");
    			}
    		}
    	}

        [DataMember()]
        [MaxTextLength(128)]

        public string IndEmail {
    		get { return this._indEmail; }
    		set
    		{
    			if (!object.Equals(value, this._indEmail))
    			{
    				OnPropertyChanging("IndEmail");
    				this._indEmail = value;
    				OnPropertyChanged("IndEmail");
    			}
    		}
    	}

        [DataMember()]
    	[Mandatory]
        public byte IndStartmenu {
    		get { return this._indStartmenu; }
    		set
    		{
    			if (!object.Equals(value, this._indStartmenu))
    			{
    				OnPropertyChanging("IndStartmenu");
    				this._indStartmenu = value;
    				OnPropertyChanged("IndStartmenu");
    			}
    		}
    	}

        [DataMember()]
    	[Mandatory]
        public DateTime Lastpwdchange {
    		get { return this._lastpwdchange; }
    		set
    		{
    			if (!object.Equals(value, this._lastpwdchange))
    			{
    				OnPropertyChanging("Lastpwdchange");
    				this._lastpwdchange = value;
    				OnPropertyChanged("Lastpwdchange");
    			}
    		}
    	}

        [DataMember()]
        [MaxTextLength(50)]

        public string Menutphash {
    		get { return this._menutphash; }
    		set
    		{
    			if (!object.Equals(value, this._menutphash))
    			{
    				OnPropertyChanging("Menutphash");
    				this._menutphash = value;
    				OnPropertyChanged("Menutphash");
    			}
    		}
    	}

        [MaxTextLength(64)]

        [DataMember()]
        public string Pwd {
    		get { return this._pwd; }
    		set
    		{
    			if (!object.Equals(value, this._pwd))
    			{
    				OnPropertyChanging("Pwd");
    				this._pwd = value;
    				OnPropertyChanged("Pwd");
    			}
    		}
    	}

        [DataMember()]

        [WellFormedNumber(10,0)]
        public Nullable<int> TemaInterfacciaFw9d {
    		get { return this._temaInterfacciaFw9d; }
    		set
    		{
    			if (!object.Equals(value, this._temaInterfacciaFw9d))
    			{
    				OnPropertyChanging("TemaInterfacciaFw9d");
    				this._temaInterfacciaFw9d = value;
    				OnPropertyChanged("TemaInterfacciaFw9d");
    			}
    		}
    	}

        [DataMember()]

        [WellFormedNumber(10,0)]
        public Nullable<int> TemaMainFw9c {
    		get { return this._temaMainFw9c; }
    		set
    		{
    			if (!object.Equals(value, this._temaMainFw9c))
    			{
    				OnPropertyChanging("TemaMainFw9c");
    				this._temaMainFw9c = value;
    				OnPropertyChanged("TemaMainFw9c");
    			}
    		}
    	}

        [DataMember()]

        [WellFormedNumber(10,0)]
        public Nullable<int> TemaTestataFw9e {
    		get { return this._temaTestataFw9e; }
    		set
    		{
    			if (!object.Equals(value, this._temaTestataFw9e))
    			{
    				OnPropertyChanging("TemaTestataFw9e");
    				this._temaTestataFw9e = value;
    				OnPropertyChanged("TemaTestataFw9e");
    			}
    		}
    	}

        [DataMember()]
        [MaxTextLength(64)]
    	[Mandatory]
        public string Username {
    		get { return this._username; }
    		set
    		{
    			if (!object.Equals(value, this._username))
    			{
    				OnPropertyChanging("Username");
    				this._username = value;
    				OnPropertyChanged("Username");
    			}
    		}
    	}

        [DataMember()]
        [MaxTextLength(40)]

        public string Winuser {
    		get { return this._winuser; }
    		set
    		{
    			if (!object.Equals(value, this._winuser))
    			{
    				OnPropertyChanging("Winuser");
    				this._winuser = value;
    				OnPropertyChanged("Winuser");
    			}
    		}
    	}

        /// <summary>
        /// Casts the key held by the base class to UtenteFWKey. Both CreateKey overrides below
        /// produce that type.
        /// </summary>
        public UtenteFWKey CurrentKey { get { return (UtenteFWKey)((IEntityWithKey)this).CurrentKey; } }

        [DataMember()]
        [ExternalRelation()]
        public AziendaCO AziendaCO {
    		get { return this._aziendaCO; }
    		set
    		{
    			if (!object.Equals(value, this._aziendaCO))
    			{
    				OnPropertyChanging("AziendaCO");
    				this._aziendaCO = value;
    				// A non-null entity has its "Ditta" property read by name and cast to decimal
    				// into DefdittaCg18, and null clears DefdittaCg18. The DefdittaCg18
    				// notifications therefore fire between this property's Changing and Changed
    				// events. Example: assigning an AziendaCO whose Ditta is 5 sets DefdittaCg18
    				// to 5, and assigning null afterwards sets it back to null.
    				if(value != null)
                    this.DefdittaCg18 = (decimal)((BaseEntity)this.AziendaCO).GetPropertyValue("Ditta");
                else
                    this.DefdittaCg18 = default(Nullable<decimal>);
    				OnPropertyChanged("AziendaCO");
    			}
    		}
    	}

        [DataMember()]
        [ExternalRelation()]
        public LinguaCO LinguaCO {
    		get { return this._linguaCO; }
    		set
    		{
    			if (!object.Equals(value, this._linguaCO))
    			{
    				OnPropertyChanging("LinguaCO");
    				this._linguaCO = value;
    				// Same pattern as AziendaCO: a non-null LinguaCO copies its "CodLingua" string
    				// into CodLinguaMg52, and null resets it to null. Both notifications for
    				// CodLinguaMg52 fire inside this setter's Changing/Changed pair.
    				if(value != null)
                    this.CodLinguaMg52 = (string)((BaseEntity)this.LinguaCO).GetPropertyValue("CodLingua");
                else
                    this.CodLinguaMg52 = null;
    				OnPropertyChanged("LinguaCO");
    			}
    		}
    	}

        public void SetExternal_AziendaCO_FromKey(AziendaCO.AziendaCOKey externalKey) {
    		// Passes the relation by name as a string. That string must stay identical to the
    		// AziendaCO property name, which is also Informations.AziendaCO.
    		this.LoadExternal("AziendaCO", externalKey);
    	}

        public void SetExternal_LinguaCO_FromKey(LinguaCO.LinguaCOKey externalKey) {
    		// Same as above for LinguaCO. The string must match the LinguaCO property name.
    		this.LoadExternal("LinguaCO", externalKey);
    	}

        /// <summary>
        /// Maps each scalar property to its column in FW07_APPUSER, with every column carrying the
        /// FW07_ prefix. The two relations have no entry here, because they are stored through
        /// DefdittaCg18 and CodLinguaMg52.
        /// </summary>
        public static class DatabaseInformations {
    		public const string TableName = "FW07_APPUSER";
    		public const string AgenteMGMg17 = "FW07_IDAGENTE_MG17";
    		public const string Codice = "FW07_CODICE";
    		public const string CodiceFw06 = "FW07_CODICE_FW06";
    		public const string CodiceMg01 = "FW07_CODICE_MG01";
    		public const string CodLinguaMg52 = "FW07_CODLINGUA_MG52";
    		public const string Datacreazione = "FW07_DATACREAZIONE";
    		public const string Datafineval = "FW07_DATAFINEVAL";
    		public const string DefdittaCg18 = "FW07_DEFDITTA_CG18";
    		public const string Descr = "FW07_DESCR";
    		public const string DittaMg17 = "FW07_DITTA_MG17";
    		public const string FlgAttivo = "FW07_FLGATTIVO";
    		public const string FlgDitta = "FW07_FLGDITTA";
    		public const string FlgFirstlog = "FW07_FLGFIRSTLOG";
    		public const string FlgGrp = "FW07_FLGGRP";
    		public const string FlgIsadmin = "FW07_FLGISADMIN";
    		public const string FlgRevoke = "FW07_FLGREVOKE";
    		public const string Id = "FW07_ID";
    		public const string Idpolyedro = "FW07_IDPOLYEDRO";
    		public const string IndEmail = "FW07_INDEMAIL";
    		public const string IndStartmenu = "FW07_INDSTARTMENU";
    		public const string Lastpwdchange = "FW07_LASTPWDCHANGE";
    		public const string Menutphash = "FW07_MENUTPHASH";
    		public const string Pwd = "FW07_PWD";
    		public const string TemaInterfacciaFw9d = "FW07_TEMA_INTERFACCIA_FW9D";
    		public const string TemaMainFw9c = "FW07_TEMA_MAIN_FW9C";
    		public const string TemaTestataFw9e = "FW07_TEMA_TESTATA_FW9E";
    		public const string Username = "FW07_USERNAME";
    		public const string Winuser = "FW07_WINUSER";
    	}

        /// <summary>
        /// Property names as constants, identical to the strings passed to OnPropertyChanging and
        /// OnPropertyChanged, plus the entity and entity-set names and the two relation names.
        /// Renaming a property requires updating its constant here so the two stay aligned.
        /// </summary>
        public static class Informations {
    		public const string EntityName = "UtenteFW";
    		public const string EntitySetName = "UtenteFWSet";
    		public const string AgenteMGMg17 = "AgenteMGMg17";
    		public const string Codice = "Codice";
    		public const string CodiceFw06 = "CodiceFw06";
    		public const string CodiceMg01 = "CodiceMg01";
    		public const string CodLinguaMg52 = "CodLinguaMg52";
    		public const string Datacreazione = "Datacreazione";
    		public const string Datafineval = "Datafineval";
    		public const string DefdittaCg18 = "DefdittaCg18";
    		public const string Descr = "Descr";
    		public const string DittaMg17 = "DittaMg17";
    		public const string FlgAttivo = "FlgAttivo";
    		public const string FlgDitta = "FlgDitta";
    		public const string FlgFirstlog = "FlgFirstlog";
    		public const string FlgGrp = "FlgGrp";
    		public const string FlgIsadmin = "FlgIsadmin";
    		public const string FlgRevoke = "FlgRevoke";
    		public const string Id = "Id";
    		public const string Idpolyedro = "Idpolyedro";
    		public const string IndEmail = "IndEmail";
    		public const string IndStartmenu = "IndStartmenu";
    		public const string Lastpwdchange = "Lastpwdchange";
    		public const string Menutphash = "Menutphash";
    		public const string Pwd = "Pwd";
    		public const string TemaInterfacciaFw9d = "TemaInterfacciaFw9d";
    		public const string TemaMainFw9c = "TemaMainFw9c";
    		public const string TemaTestataFw9e = "TemaTestataFw9e";
    		public const string Username = "Username";
    		public const string Winuser = "Winuser";
    		public const string AziendaCO = "AziendaCO";
    		public const string LinguaCO = "LinguaCO";
    	}

        /// <summary>
        /// Checks run in a fixed order: the base check, then the cast, then Id, then the base
        /// custom check for added items, then the optional ExtendEquals. Only Id is compared among
        /// the properties. Example: two instances with Id 7 and different Username values pass the
        /// Id check, while Id 7 against Id 8 returns false before any later step runs.
        /// </summary>
        public override System.Boolean Equals(System.Object obj) {
    		if (!base.Equals(obj))
    			return false;
    		UtenteFW other = (UtenteFW)obj;
    		if (!object.Equals(this.Id, other.Id)) return false;
    		if (!base.CustomEqualityEvaluationForAddedItems(other))
    			return false;
    		ICanExtendEntityEquals<UtenteFW> extendedThat = this as ICanExtendEntityEquals<UtenteFW>;
    		if (extendedThat != null)
    			return extendedThat.ExtendEquals(other);
    		return true;
    	}

        public override int GetHashCode()
    	{
    		// For an int, GetHashCode returns the value itself. Example: Id 42 hashes to 42, or to
    		// 42 ^ 3 = 41 when ExtendGetHashCode returns 3. Entities that are equal share an Id,
    		// and so share a hash.
    		int hashCode = this.Id.GetHashCode();
    		ICanExtendEntityEquals<UtenteFW> extendedThat = this as ICanExtendEntityEquals<UtenteFW>;
    		if (extendedThat != null)
    			return hashCode ^ extendedThat.ExtendGetHashCode();
    		return hashCode;
    	}

        public static bool operator == (UtenteFW obj, UtenteFW other) {
    		// Casting to object makes these null tests use reference comparison instead of calling
    		// this operator again. Two nulls are equal. A null left side with a non-null right
    		// side gives false. Otherwise the result comes from Equals.
    		if ((object)obj != null)
    			return obj.Equals(other);
    		return (object)other == null;
    	}

        public static bool operator != (UtenteFW obj, UtenteFW other) {
    		// Defined as the exact negation of ==, so the two operators always give opposite
    		// answers.
    		return (!(obj == other));
    	}

        public override IEntityKey CreateKey() {
    		// A key with no owning entity, which keeps Id in its own field.
    		return new UtenteFWKey();
    	}

        public override IEntityKey CreateKey(IEntity currentEntity) {
    		// A key built with the entity handed to BaseKey. The cast requires currentEntity to be
    		// a UtenteFW.
    		return new UtenteFWKey((UtenteFW)currentEntity);
    	}

        /// <summary>
        /// A key class that carries only Id, matching the single value Equals compares.
        /// </summary>
        [DataContract(IsReference = true)]
        public class UtenteFWKey : BaseKey {
    		private int _id;
    		public UtenteFWKey() {
    		}
    	
    		public UtenteFWKey(UtenteFW currentEntity) : base(currentEntity) {
    		}
    	
    		[DataMember()]
    		public int Id {
    			get
    			{
    				// With an owner, the entity's Id is returned and the local field is ignored.
    				// Example: owner Id 10 and _id 0 gives 10.
    				if (this.EntityOwner != null)
    					return ((UtenteFW)this.EntityOwner).Id;
    				return this._id;
    			}
    			set
    			{
    				// The local field is always stored, and the value is also written through to
    				// an owner when there is one. Example: setting 12 makes _id 12 and owner Id
    				// 12, which raises the owner's Id change notifications if the value differed.
    				this._id = value;
    				if (this.EntityOwner != null)
    					((UtenteFW)this.EntityOwner).Id = value;
    			}
    		}
    	}
    }     
    
}
