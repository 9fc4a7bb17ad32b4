/*
 * Models one row of the PL02_REGAVANZ table as a serializable entity with one property per column,
 * and McRegAvanzPDSet as a typed collection of such rows. Every property setter follows the same
 * path: it compares the incoming value with the backing field through object.Equals and, only on a
 * difference, raises OnPropertyChanging, stores the value and raises OnPropertyChanged. Identity
 * rests on Id. Equals, GetHashCode and the nested McRegAvanzPDKey all read it, and a key bound to
 * an entity reads and writes that entity's Id instead of its own copy. The two nested static
 * classes pair each property with its column name and its property-name string.
 */
namespace SolraDex.Alyante.PD_LorreLor {
    using System;
    using System.Data.Sql;
    using System.Data.SqlClient;
    using System.Data.SqlTypes;
    using System.Runtime.Serialization;
    using SolraDex.Alyante.PD_LorreLor;
    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.DomainModel.Attributes;
    using SolraDex.AlyCE.DomainModel.Validations;

    /// <summary>
    /// IsReference = true makes the data contract serializer write each instance once and refer
    /// back to it on later occurrences, so rows shared between graphs, and cycles, survive a round
    /// trip as single objects. The MetadataType attribute names McRegAvanzPD_Validations as the
    /// class whose member attributes also describe this one.
    /// </summary>
    [DataContract(IsReference = true)]
    [System.ComponentModel.DataAnnotations.MetadataType(typeof(McRegAvanzPD_Validations))]
    public class McRegAvanzPD : BaseEntity, IEntityWithTypedKey<McRegAvanzPD.McRegAvanzPDKey> {
        
        /// <summary>
        /// Backing fields, one per property below. They are private and read or written only
        /// through the properties, so in this class every change passes through the setters'
        /// notifications. Nullable fields start as null, and the non-nullable decimals _azienda,
        /// _id and _progRiga start at 0 on a new instance.
        /// </summary>
        private string _attivita;
        
        private decimal _azienda;
        
        private Nullable<decimal> _causaleSospensione;
        
        private Nullable<decimal> _codiceFase;
        
        private string _codiceOperatore;
        
        private string _codiceOperazione;
        
        private string _codiceOrdine1;
        
        private string _codiceParte;
        
        private string _codiceRisorsa;
        
        private string _codiceSquadra;
        
        private string _codiceStampoAttrezzo;
        
        private string _codiceVersione;
        
        private string _codLotto;
        
        private Nullable<System.DateTime> _data;
        
        private Nullable<System.DateTime> _dataProc;
        
        private Nullable<System.DateTime> _datascadlotto;
        
        private string _depositoScarico;
        
        private string _descrizioneOperazione;
        
        private string _errori;
        
        private Nullable<decimal> _flgIntest;
        
        private decimal _id;
        
        private Nullable<decimal> _numeroBolla;
        
        private Nullable<decimal> _numeroFase;
        
        private Nullable<decimal> _numeroFase1;
        
        private Nullable<decimal> _numeroSottofase;
        
        private string _numReg;
        
        private Nullable<decimal> _oreMacchina;
        
        private Nullable<decimal> _oreUomo;
        
        private Nullable<decimal> _pezziAttesaDef;
        
        private Nullable<decimal> _pezziBuoni;
        
        private Nullable<decimal> _pezziScartati;
        
        private Nullable<short> _processato;
        
        private Nullable<decimal> _progAvanz;
        
        private decimal _progRiga;

        private string _rifext;

        /// <summary>
        /// The array is held by reference, so code that edits its bytes in place changes this
        /// entity's value without going through the setter and without any change event.
        /// </summary>
        private byte[] _rowversion;

        private string _sernum;

        private string _stato;

        private string _terzistaFornitore;

        private string _tipoTempo;

        private string _varianteStampoAttrezzo;

        /// <summary>
        /// Runs once, before the type is first used. It registers a description provider so that
        /// TypeDescriptor lookups, which the DataAnnotations validator relies on, also report the
        /// attributes declared on McRegAvanzPD_Validations as belonging to McRegAvanzPD. The
        /// MetadataType attribute alone is not seen by those lookups without this registration.
        /// </summary>
        static McRegAvanzPD() {
            System.ComponentModel.TypeDescriptor.AddProviderTransparent(new System.ComponentModel.DataAnnotations.AssociatedMetadataTypeTypeDescriptionProvider(typeof(McRegAvanzPD), typeof(McRegAvanzPD_Validations)), typeof(McRegAvanzPD));
        }
        
        [DataMember()]
        [MaxTextLengthAttribute(1)]
        public string Attivita {
            get {
                return this._attivita;
            }
            set {
                // object.Equals compares strings by ordinal value and treats two nulls as equal.
                // Assigning the same text or null over null therefore does nothing, while "a" over
                // "A" counts as a change and raises both events.
                if ((object.Equals(value, this._attivita) == false))
                {
                    // Changing is raised before the field is written, so handlers still read the
                    // old value through the getter. Changed follows only after the new value is
                    // stored.
                    this.OnPropertyChanging("Attivita");
                    this._attivita = value;
                    this.OnPropertyChanged("Attivita");
                }
            }
        }
        
        [DataMember()]
        [Mandatory()]
        [WellFormedNumber(5, 0)]
        public decimal Azienda {
            get {
                return this._azienda;
            }
            set {
                // Decimal equality ignores trailing zeros. With _azienda at 5m, assigning 5.00m
                // counts as equal, so the field keeps 5m with its original scale and no event is
                // raised.
                if ((object.Equals(value, this._azienda) == false))
                {
                    this.OnPropertyChanging("Azienda");
                    this._azienda = value;
                    this.OnPropertyChanged("Azienda");
                }
            }
        }
        
        [DataMember()]
        [WellFormedNumber(5, 0)]
        public Nullable<decimal> CausaleSospensione {
            get {
                return this._causaleSospensione;
            }
            set {
                // For a nullable decimal, boxing turns a null value into a null reference. Null
                // over null is therefore no change, and null over 3m is a change that raises both
                // events and clears the field.
                if ((object.Equals(value, this._causaleSospensione) == false))
                {
                    this.OnPropertyChanging("CausaleSospensione");
                    this._causaleSospensione = value;
                    this.OnPropertyChanged("CausaleSospensione");
                }
            }
        }
        
        [DataMember()]
        [WellFormedNumber(5, 0)]
        public Nullable<decimal> CodiceFase {
            get {
                return this._codiceFase;
            }
            set {
                if ((object.Equals(value, this._codiceFase) == false))
                {
                    this.OnPropertyChanging("CodiceFase");
                    this._codiceFase = value;
                    this.OnPropertyChanged("CodiceFase");
                }
            }
        }
        
        [DataMember()]
        [MaxTextLengthAttribute(5)]
        public string CodiceOperatore {
            get {
                return this._codiceOperatore;
            }
            set {
                if ((object.Equals(value, this._codiceOperatore) == false))
                {
                    this.OnPropertyChanging("CodiceOperatore");
                    this._codiceOperatore = value;
                    this.OnPropertyChanged("CodiceOperatore");
                }
            }
        }
        
        [DataMember()]
        [MaxTextLengthAttribute(4)]
        public string CodiceOperazione {
            get {
                return this._codiceOperazione;
            }
            set {
                if ((object.Equals(value, this._codiceOperazione) == false))
                {
                    this.OnPropertyChanging("CodiceOperazione");
                    this._codiceOperazione = value;
                    this.OnPropertyChanged("CodiceOperazione");
                }
            }
        }
        
        [DataMember()]
        [MaxTextLengthAttribute(20)]
        public string CodiceOrdine1 {
            get {
                return this._codiceOrdine1;
            }
            set {
                if ((object.Equals(value, this._codiceOrdine1) == false))
                {
                    this.OnPropertyChanging("CodiceOrdine1");
                    this._codiceOrdine1 = value;
                    this.OnPropertyChanged("CodiceOrdine1");
                }
            }
        }
        
        [DataMember()]
        [MaxTextLengthAttribute(24)]
        public string CodiceParte {
            get {
                return this._codiceParte;
            }
            set {
                if ((object.Equals(value, this._codiceParte) == false))
                {
                    this.OnPropertyChanging("CodiceParte");
                    this._codiceParte = value;
                    this.OnPropertyChanged("CodiceParte");
                }
            }
        }
        
        [DataMember()]
        [MaxTextLengthAttribute(20)]
        public string CodiceRisorsa {
            get {
                return this._codiceRisorsa;
            }
            set {
                if ((object.Equals(value, this._codiceRisorsa) == false))
                {
                    this.OnPropertyChanging("CodiceRisorsa");
                    this._codiceRisorsa = value;
                    this.OnPropertyChanged("CodiceRisorsa");
                }
            }
        }
        
        [DataMember()]
        [MaxTextLengthAttribute(15)]
        public string CodiceSquadra {
            get {
                return this._codiceSquadra;
            }
            set {
                if ((object.Equals(value, this._codiceSquadra) == false))
                {
                    this.OnPropertyChanging("CodiceSquadra");
                    this._codiceSquadra = value;
                    this.OnPropertyChanged("CodiceSquadra");
                }
            }
        }
        

        [DataMember()]
        [MaxTextLengthAttribute(25)]
        public string CodiceStampoAttrezzo {
            get {
                return this._codiceStampoAttrezzo;
            }
            set {
                if ((object.Equals(value, this._codiceStampoAttrezzo) == false))
                {
                    this.OnPropertyChanging("CodiceStampoAttrezzo");
                    this._codiceStampoAttrezzo = value;
                    this.OnPropertyChanged("CodiceStampoAttrezzo");
                }
            }
        }
        
        [DataMember()]
        [MaxTextLengthAttribute(20)]
        public string CodiceVersione {
            get {
                return this._codiceVersione;
            }
            set {
                if ((object.Equals(value, this._codiceVersione) == false))
                {
                    this.OnPropertyChanging("CodiceVersione");
                    this._codiceVersione = value;
                    this.OnPropertyChanged("CodiceVersione");
                }
            }
        }
        
        [DataMember()]
        [MaxTextLengthAttribute(25)]
        public string CodLotto {
            get {
                return this._codLotto;
            }
            set {
                if ((object.Equals(value, this._codLotto) == false))
                {
                    this.OnPropertyChanging("CodLotto");
                    this._codLotto = value;
                    this.OnPropertyChanged("CodLotto");
                }
            }
        }
        
        /// <summary>
        /// Equality on DateTime compares ticks only. Assigning the same instant with a different
        /// DateTimeKind counts as no change, and the stored value keeps its previous Kind.
        /// </summary>
        [DataMember()]
        public Nullable<System.DateTime> Data {
            get {
                return this._data;
            }
            set {
                if ((object.Equals(value, this._data) == false))
                {
                    this.OnPropertyChanging("Data");
                    this._data = value;
                    this.OnPropertyChanged("Data");
                }
            }
        }
        
        [DataMember()]
        public Nullable<System.DateTime> DataProc {
            get {
                return this._dataProc;
            }
            set {
                if ((object.Equals(value, this._dataProc) == false))
                {
                    this.OnPropertyChanging("DataProc");
                    this._dataProc = value;
                    this.OnPropertyChanged("DataProc");
                }
            }
        }
        
        [DataMember()]
        public Nullable<System.DateTime> Datascadlotto {
            get {
                return this._datascadlotto;
            }
            set {
                if ((object.Equals(value, this._datascadlotto) == false))
                {
                    this.OnPropertyChanging("Datascadlotto");
                    this._datascadlotto = value;
                    this.OnPropertyChanged("Datascadlotto");
                }
            }
        }
        
        [DataMember()]
        [MaxTextLengthAttribute(2)]
        public string DepositoScarico {
            get {
                return this._depositoScarico;
            }
            set {
                if ((object.Equals(value, this._depositoScarico) == false))
                {
                    this.OnPropertyChanging("DepositoScarico");
                    this._depositoScarico = value;
                    this.OnPropertyChanged("DepositoScarico");
                }
            }
        }
        
        [DataMember()]
        [MaxTextLengthAttribute(30)]
        public string DescrizioneOperazione {
            get {
                return this._descrizioneOperazione;
            }
            set {
                if ((object.Equals(value, this._descrizioneOperazione) == false))
                {
                    this.OnPropertyChanging("DescrizioneOperazione");
                    this._descrizioneOperazione = value;
                    this.OnPropertyChanged("DescrizioneOperazione");
                }
            }
        }
        
        [DataMember()]
        [MaxTextLengthAttribute(500)]
        public string Errori {
            get {
                return this._errori;
            }
            set {
                if ((object.Equals(value, this._errori) == false))
                {
                    this.OnPropertyChanging("Errori");
                    this._errori = value;
                    this.OnPropertyChanged("Errori");
                }
            }
        }
        
        [DataMember()]
        [WellFormedNumber(1, 0)]
        public Nullable<decimal> FlgIntest {
            get {
                return this._flgIntest;
            }
            set {
                if ((object.Equals(value, this._flgIntest) == false))
                {
                    this.OnPropertyChanging("FlgIntest");
                    this._flgIntest = value;
                    this.OnPropertyChanged("FlgIntest");
                }
            }
        }
        
        /// <summary>
        /// Id is what Equals and GetHashCode compare and what a bound McRegAvanzPDKey reads.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [WellFormedNumber(18, 0)]
        public decimal Id {
            get {
                return this._id;
            }
            // Changing Id changes the hash code. An entity sitting in a hash-based collection when
            // its Id changes is no longer found under its old slot, so remove it before changing
            // Id and add it back after.
            set {
                if ((object.Equals(value, this._id) == false))
                {
                    this.OnPropertyChanging("Id");
                    this._id = value;
                    this.OnPropertyChanged("Id");
                }
            }
        }
        
        [DataMember()]
        [WellFormedNumber(7, 0)]
        public Nullable<decimal> NumeroBolla {
            get {
                return this._numeroBolla;
            }
            set {
                if ((object.Equals(value, this._numeroBolla) == false))
                {
                    this.OnPropertyChanging("NumeroBolla");
                    this._numeroBolla = value;
                    this.OnPropertyChanged("NumeroBolla");
                }
            }
        }
        
        [DataMember()]
        [WellFormedNumber(5, 0)]
        public Nullable<decimal> NumeroFase {
            get {
                return this._numeroFase;
            }
            set {
                if ((object.Equals(value, this._numeroFase) == false))
                {
                    this.OnPropertyChanging("NumeroFase");
                    this._numeroFase = value;
                    this.OnPropertyChanged("NumeroFase");
                }
            }
        }
        
        [DataMember()]
        [WellFormedNumber(5, 0)]
        public Nullable<decimal> NumeroFase1 {
            get {
                return this._numeroFase1;
            }
            set {
                if ((object.Equals(value, this._numeroFase1) == false))
                {
                    this.OnPropertyChanging("NumeroFase1");
                    this._numeroFase1 = value;
                    this.OnPropertyChanged("NumeroFase1");
                }
            }
        }
        
        [DataMember()]
        [WellFormedNumber(4, 0)]
        public Nullable<decimal> NumeroSottofase {
            get {
                return this._numeroSottofase;
            }
            set {
                if ((object.Equals(value, this._numeroSottofase) == false))
                {
                    this.OnPropertyChanging("NumeroSottofase");
                    this._numeroSottofase = value;
                    this.OnPropertyChanged("NumeroSottofase");
                }
            }
        }
        
        /// <summary>
        /// Mandatory is declared on a string, yet the setter still accepts null and an empty
        /// string.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [MaxTextLengthAttribute(12)]
        public string NumReg {
            get {
                return this._numReg;
            }
            set {
                if ((object.Equals(value, this._numReg) == false))
                {
                    this.OnPropertyChanging("NumReg");
                    this._numReg = value;
                    this.OnPropertyChanged("NumReg");
                }
            }
        }
        
        [DataMember()]
        [WellFormedNumber(17, 6)]
        public Nullable<decimal> OreMacchina {
            get {
                return this._oreMacchina;
            }
            set {
                if ((object.Equals(value, this._oreMacchina) == false))
                {
                    this.OnPropertyChanging("OreMacchina");
                    this._oreMacchina = value;
                    this.OnPropertyChanged("OreMacchina");
                }
            }
        }
        
        [DataMember()]
        [WellFormedNumber(17, 6)]
        public Nullable<decimal> OreUomo {
            get {
                return this._oreUomo;
            }
            set {
                if ((object.Equals(value, this._oreUomo) == false))
                {
                    this.OnPropertyChanging("OreUomo");
                    this._oreUomo = value;
                    this.OnPropertyChanged("OreUomo");
                }
            }
        }
        
        [DataMember()]
        [WellFormedNumber(17, 6)]
        public Nullable<decimal> PezziAttesaDef {
            get {
                return this._pezziAttesaDef;
            }
            set {
                if ((object.Equals(value, this._pezziAttesaDef) == false))
                {
                    this.OnPropertyChanging("PezziAttesaDef");
                    this._pezziAttesaDef = value;
                    this.OnPropertyChanged("PezziAttesaDef");
                }
            }
        }
        
        [DataMember()]
        [WellFormedNumber(17, 6)]
        public Nullable<decimal> PezziBuoni {
            get {
                return this._pezziBuoni;
            }
            set {
                if ((object.Equals(value, this._pezziBuoni) == false))
                {
                    this.OnPropertyChanging("PezziBuoni");
                    this._pezziBuoni = value;
                    this.OnPropertyChanged("PezziBuoni");
                }
            }
        }
        
        [DataMember()]
        [WellFormedNumber(17, 6)]
        public Nullable<decimal> PezziScartati {
            get {
                return this._pezziScartati;
            }
            set {
                if ((object.Equals(value, this._pezziScartati) == false))
                {
                    this.OnPropertyChanging("PezziScartati");
                    this._pezziScartati = value;
                    this.OnPropertyChanged("PezziScartati");
                }
            }
        }
        
        /// <summary>
        /// Processato is the only numeric property held as a short rather than a decimal, and it
        /// carries no WellFormedNumber attribute. The same compare-then-notify rule applies.
        /// </summary>
        [DataMember()]
        public Nullable<short> Processato
        {
            get
            {
                return this._processato;
            }
            set
            {
                if ((object.Equals(value, this._processato) == false))
                {
                    this.OnPropertyChanging("Processato");
                    this._processato = value;
                    this.OnPropertyChanged("Processato");
                }
            }
        }

        [DataMember()]
        [WellFormedNumber(10, 0)]
        public Nullable<decimal> ProgAvanz
        {
            get
            {
                return this._progAvanz;
            }
            set
            {
                if ((object.Equals(value, this._progAvanz) == false))
                {
                    this.OnPropertyChanging("ProgAvanz");
                    this._progAvanz = value;
                    this.OnPropertyChanged("ProgAvanz");
                }
            }
        }

        [DataMember()]
        [Mandatory()]
        [WellFormedNumber(6, 0)]
        public decimal ProgRiga
        {
            get
            {
                return this._progRiga;
            }
            set
            {
                if ((object.Equals(value, this._progRiga) == false))
                {
                    this.OnPropertyChanging("ProgRiga");
                    this._progRiga = value;
                    this.OnPropertyChanged("ProgRiga");
                }
            }
        }
        
        [DataMember()]
        [MaxTextLengthAttribute(500)]
        public string Rifext {
            get {
                return this._rifext;
            }
            set {
                if ((object.Equals(value, this._rifext) == false))
                {
                    this.OnPropertyChanging("Rifext");
                    this._rifext = value;
                    this.OnPropertyChanged("Rifext");
                }
            }
        }
        
        [DataMember()]
        public byte[] Rowversion {
            get {
                return this._rowversion;
            }
            set {
                // For arrays, object.Equals compares references. Assigning a new array with
                // identical bytes counts as a change and raises both events. Reassigning the same
                // array instance after editing it raises nothing.
                if ((object.Equals(value, this._rowversion) == false))
                {
                    this.OnPropertyChanging("Rowversion");
                    this._rowversion = value;
                    this.OnPropertyChanged("Rowversion");
                }
            }
        }
        
        [DataMember()]
        [MaxTextLengthAttribute(25)]
        public string Sernum {
            get {
                return this._sernum;
            }
            set {
                if ((object.Equals(value, this._sernum) == false))
                {
                    this.OnPropertyChanging("Sernum");
                    this._sernum = value;
                    this.OnPropertyChanged("Sernum");
                }
            }
        }
        
        [DataMember()]
        [MaxTextLengthAttribute(1)]
        public string Stato {
            get {
                return this._stato;
            }
            set {
                if ((object.Equals(value, this._stato) == false))
                {
                    this.OnPropertyChanging("Stato");
                    this._stato = value;
                    this.OnPropertyChanged("Stato");
                }
            }
        }
        
        [DataMember()]
        [MaxTextLengthAttribute(15)]
        public string TerzistaFornitore {
            get {
                return this._terzistaFornitore;
            }
            set {
                if ((object.Equals(value, this._terzistaFornitore) == false))
                {
                    this.OnPropertyChanging("TerzistaFornitore");
                    this._terzistaFornitore = value;
                    this.OnPropertyChanged("TerzistaFornitore");
                }
            }
        }
        
        [DataMember()]
        [MaxTextLengthAttribute(1)]
        public string TipoTempo {
            get {
                return this._tipoTempo;
            }
            set {
                if ((object.Equals(value, this._tipoTempo) == false))
                {
                    this.OnPropertyChanging("TipoTempo");
                    this._tipoTempo = value;
                    this.OnPropertyChanged("TipoTempo");
                }
            }
        }
        
        [DataMember()]
        [MaxTextLengthAttribute(20)]
        public string VarianteStampoAttrezzo {
            get {
                return this._varianteStampoAttrezzo;
            }
            set {
                if ((object.Equals(value, this._varianteStampoAttrezzo) == false))
                {
                    this.OnPropertyChanging("VarianteStampoAttrezzo");
                    this._varianteStampoAttrezzo = value;
                    this.OnPropertyChanged("VarianteStampoAttrezzo");
                }
            }
        }

        /// <summary>
        /// Reads the key through the IEntityWithKey interface and casts it to the typed key. A null
        /// key comes back as null, and a key of any other type throws InvalidCastException.
        /// </summary>
        public McRegAvanzPD.McRegAvanzPDKey CurrentKey {
            get {
                return (McRegAvanzPD.McRegAvanzPDKey)((IEntityWithKey)(this)).CurrentKey;
            }
        }
        
        public override bool Equals(object obj) {
            // Each check below can only reject. base.Equals comes first, then Id, then the
            // added-items evaluation, then the optional extension, and the first false ends the
            // comparison.
            if ((base.Equals(obj) == false)) {
				return false;
			}
            McRegAvanzPD cast_obj = ((McRegAvanzPD)(obj));
            // Both Ids are boxed and compared by value, so 12m and 12.00m match.
            if ((object.Equals(this.Id, cast_obj.Id) == false)) {
				return false;
			}
            // CustomEqualityEvaluationForAddedItems is inherited from BaseEntity. The comparison
            // goes on only when it returns true.
            if ((this.CustomEqualityEvaluationForAddedItems(cast_obj) == false)) {
				return false;
			}
            // An entity that implements ICanExtendEntityEquals<McRegAvanzPD> gets the last word
            // through ExtendEquals. Any other entity is equal once the checks above pass.
            ICanExtendEntityEquals<McRegAvanzPD> conv = (this as ICanExtendEntityEquals<McRegAvanzPD>);
            if ((conv == null)) {
				return true;
			}
            return conv.ExtendEquals(cast_obj);
        }
        
        public override int GetHashCode() {
            // Decimal hashing gives equal values the same hash, so 12m and 12.00m hash alike,
            // matching the Id comparison in Equals. Equals only adds conditions on top of Id, so
            // entities it calls equal still share this hash.
            int ret = this.Id.GetHashCode();
            ICanExtendEntityEquals<McRegAvanzPD> conv = (this as ICanExtendEntityEquals<McRegAvanzPD>);
            if ((conv == null)) {
				return ret;
			}
            // The extension hash is XORed in. An implementer must return equal ExtendGetHashCode
            // values for entities that ExtendEquals treats as equal, or equal entities could hash
            // apart.
            return (ret ^ conv.ExtendGetHashCode());
        }
        
        public static bool operator ==(McRegAvanzPD obj, McRegAvanzPD other) {
            // Casting to object makes this a reference test instead of a recursive call into this
            // operator. Two nulls compare equal, and a null on the left equals only null.
            if ((((object)(obj)) == null)) {
				return (((object)(other)) == null);
			}
            // A non-null left side hands the comparison, including a null right side, to the
            // Equals override above.
            return obj.Equals(other);
        }
        
        public static bool operator !=(McRegAvanzPD obj, McRegAvanzPD other) {
            // Defined as the negation of ==, so null handling is identical in both operators.
            return (obj == other == false);
        }
        
        public override IEntityKey CreateKey() {
            // Creates a key with no entity behind it. Its Id lives in the key's own field.
            return new McRegAvanzPD.McRegAvanzPDKey();
        }

        public override IEntityKey CreateKey(IEntity currentEntity) {
            // Creates a key bound to the given entity, so the key's Id reads and writes that
            // entity's Id. The cast throws InvalidCastException if the entity is of another type.
            return new McRegAvanzPD.McRegAvanzPDKey(((McRegAvanzPD)(currentEntity)));
        }
        
        /// <summary>
        /// Typed key whose only part is Id.
        /// </summary>
        [DataContract(IsReference=true)]
        public class McRegAvanzPDKey : BaseKey {
            
            /// <summary>
            /// Used only while the key has no EntityOwner. Once an owner is present, the getter
            /// ignores this field.
            /// </summary>
            private decimal _id;
            
            public McRegAvanzPDKey() {
            }
            
            /// <summary>
            /// Hands the entity to BaseKey. The Id property below works through it whenever BaseKey
            /// reports it as EntityOwner.
            /// </summary>
            public McRegAvanzPDKey(McRegAvanzPD currentEntity) 
                    : 
                        base(currentEntity) {
            }
            
            [DataMember()]
            public decimal Id {
                get {
                    // With an owner whose Id is 7, reading gives 7 even if _id holds something
                    // else. If the owner's Id is later set to 12 directly, this getter returns 12
                    // while _id is left unchanged.
                    if ((base.EntityOwner != null)) {
                        return ((McRegAvanzPD)(base.EntityOwner)).Id;
                    }
                    else {
                        return this._id;
                    }
                }
                set {
                    // _id is written first and the owner afterwards, so the key's field and the
                    // owner agree after a set. The owner's own setter raises change events only
                    // when the value actually differs.
                    this._id = value;
                    if ((base.EntityOwner != null)) {
                        ((McRegAvanzPD)(base.EntityOwner)).Id = value;
                    }
                }
            }
        }
        
        /// <summary>
        /// Maps each property to its column in PL02_REGAVANZ. Column names do not always follow the
        /// property name, as with Azienda, so code that builds queries must take the column from
        /// here.
        /// </summary>
        public static class DatabaseInformations {
            
            /// <summary>
            /// Table name shared by every column constant below, each of which carries the PL02_
            /// prefix.
            /// </summary>
            public const string TableName = "PL02_REGAVANZ";
            
            public const string Attivita = "PL02_ATTIVITA";
            
            public const string Azienda = "PL02_DITTA_CG18";

            public const string CausaleSospensione = "PL02_CAUSALE_SOSPENSIONE";
            
            public const string CodiceFase = "PL02_CODICE_FASE";
            
            public const string CodiceOperatore = "PL02_CODICE_OPERATORE";

            public const string CodiceOperazione = "PL02_CODICE_OPERAZIONE";

            public const string CodiceOrdine1 = "PL02_CODICE_ORDINE_1";

            public const string CodiceParte = "PL02_CODICE_PARTE";

            public const string CodiceRisorsa = "PL02_CODICE_RISORSA";

            public const string CodiceSquadra = "PL02_CODICE_SQUADRA";

            public const string CodiceStampoAttrezzo = "PL02_CODICE_STAMPO_ATTREZZO";
            
            public const string CodiceVersione = "PL02_CODICE_VERSIONE";

            public const string CodLotto = "PL02_CODLOTTO";
            
            public const string Data = "PL02_DATA";
            
            public const string DataProc = "PL02_DATA_PROC";
            
            public const string Datascadlotto = "PL02_DATASCADLOTTO";

            public const string DepositoScarico = "PL02_DEPOSITO_SCARICO";
            
            public const string DescrizioneOperazione = "PL02_DESCRIZIONE_OPERAZIONE";
            
            public const string Errori = "PL02_ERRORI";
            
            public const string FlgIntest = "PL02_FLGINTEST";
            
            public const string Id = "PL02_ID";
            
            public const string NumeroBolla = "PL02_NUMERO_BOLLA";

            public const string NumeroFase = "PL02_NUMERO_FASE";
            
            public const string NumeroFase1 = "PL02_NUMERO_FASE_1";

            public const string NumeroSottofase = "PL02_NUMERO_SOTTOFASE";

            /// <summary>
            /// Another column whose name departs from its property name, like the Azienda column
            /// above.
            /// </summary>
            public const string NumReg = "PL02_NUMREG_CO99";
            
            public const string OreMacchina = "PL02_ORE_MACCHINA";

            public const string OreUomo = "PL02_ORE_UOMO";

            public const string PezziAttesaDef = "PL02_PEZZI_ATTESA_DEF";

            public const string PezziBuoni = "PL02_PEZZI_BUONI";
            
            public const string PezziScartati = "PL02_PEZZI_SCARTATI";
            
            public const string Processato = "PL02_PROCESSATO";

            public const string ProgAvanz = "PL02_PROGAVANZ";
            
            public const string ProgRiga = "PL02_PROGRIGA";
            
            public const string Rifext = "PL02_RIFEXT";
            
            /// <summary>
            /// Column behind the Rowversion byte array.
            /// </summary>
            public const string Rowversion = "PL02_ROWVERSION";
            
            public const string Sernum = "PL02_SERNUM";
            
            public const string Stato = "PL02_STATO";
            
            public const string TerzistaFornitore = "PL02_TERZISTA_FORNITORE";
            
            public const string TipoTempo = "PL02_TIPO_TEMPO";
            
            public const string VarianteStampoAttrezzo = "PL02_VARIANTE_STAMPO_ATTREZZO";
        }
        
        /// <summary>
        /// Property-name strings equal to the literals passed to OnPropertyChanging and
        /// OnPropertyChanged in the setters. Renaming a property means changing the property, its
        /// setter literals and its constant here together.
        /// </summary>
        public static class Informations {
            
            /// <summary>
            /// EntityName matches this class's name, and EntitySetName matches the McRegAvanzPDSet
            /// collection class declared after it.
            /// </summary>
            public const string EntityName = "McRegAvanzPD";
            
            public const string EntitySetName = "McRegAvanzPDSet";
            
            public const string Attivita = "Attivita";

            public const string Azienda = "Azienda";

            public const string CausaleSospensione = "CausaleSospensione";
            
            public const string CodiceFase = "CodiceFase";
            
            public const string CodiceOperatore = "CodiceOperatore";
            
            public const string CodiceOperazione = "CodiceOperazione";

            public const string CodiceOrdine1 = "CodiceOrdine1";

            public const string CodiceParte = "CodiceParte";

            public const string CodiceRisorsa = "CodiceRisorsa";

            public const string CodiceSquadra = "CodiceSquadra";

            public const string CodiceStampoAttrezzo = "CodiceStampoAttrezzo";
            
            public const string CodiceVersione = "CodiceVersione";

            public const string CodLotto = "CodLotto";
            
            public const string Data = "Data";
            
            public const string DataProc = "DataProc";
            
            public const string Datascadlotto = "Datascadlotto";

            public const string DepositoScarico = "DepositoScarico";

            public const string DescrizioneOperazione = "DescrizioneOperazione";
            
            public const string Errori = "Errori";
            
            public const string FlgIntest = "FlgIntest";
            
            public const string Id = "Id";

            public const string NumeroBolla = "NumeroBolla";

            public const string NumeroFase = "NumeroFase";

            public const string NumeroFase1 = "NumeroFase1";
            
            public const string NumeroSottofase = "NumeroSottofase";

            public const string NumReg = "NumReg";
            
            public const string OreMacchina = "OreMacchina";

            public const string OreUomo = "OreUomo";

            public const string PezziAttesaDef = "PezziAttesaDef";

            public const string PezziBuoni = "PezziBuoni";

            public const string PezziScartati = "PezziScartati";
            
            public const string Processato = "Processato";
            
            public const string ProgAvanz = "ProgAvanz";

            public const string ProgRiga = "ProgRiga";
            
            public const string Rifext = "Rifext";
            
            public const string Rowversion = "Rowversion";
            
            public const string Sernum = "Sernum";
            
            public const string Stato = "Stato";
            
            public const string TerzistaFornitore = "TerzistaFornitore";
            
            public const string TipoTempo = "TipoTempo";
            
            public const string VarianteStampoAttrezzo = "VarianteStampoAttrezzo";
        }
    }
    /// <summary>
    /// Collection of McRegAvanzPD rows. Unlike the entity, its data contract does not set
    /// IsReference.
    /// </summary>
    [DataContract()]
    public class McRegAvanzPDSet : EntityCollection<McRegAvanzPD> {
        
        public McRegAvanzPDSet() {
        }
        
        /// <summary>
        /// Passes the list to EntityCollection. How the base holds it is decided there.
        /// </summary>
        public McRegAvanzPDSet(System.Collections.Generic.List<McRegAvanzPD> list) : 
                base(list) {
        }
        
        /// <summary>
        /// Forwards the entity to the matching EntityCollection constructor.
        /// </summary>
        public McRegAvanzPDSet(BaseEntity entity) : 
                base(entity) {
        }
    }
}
