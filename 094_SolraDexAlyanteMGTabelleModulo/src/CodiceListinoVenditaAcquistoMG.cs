/*
 * Holds one row of table MG44_PARMAGLIST as an entity with change notification, together with a
 * nested key type and a collection type. Each property setter compares the new value with its
 * backing field and raises OnPropertyChanging and OnPropertyChanged only when they differ. The
 * nested key class exposes the three key values DittaCg18, FlgVenacq and Numlist; when it has an
 * owning entity it reads from and writes through to that entity's properties, and otherwise it
 * keeps its own copies. Equals and GetHashCode depend on the same three values, plus an optional
 * extension when the class implements ICanExtendEntityEquals. The static constructor registers the
 * validations class as metadata with TypeDescriptor before the type is first used.
 */
namespace SolraDex.Alyante.MG_TabelleModulo {
    using System.ComponentModel.DataAnnotations;
    using System.Runtime.Serialization;
    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.DomainModel.Validations;
    using SolraDex.Alyante.MG_TabelleModulo;
    using System.ComponentModel;



    /// <summary>
    /// Type: Entity.
    /// </summary>
    [MetadataType(typeof(CodiceListinoVenditaAcquistoMG_Validations))]
    [DataContract(IsReference=true)]
    public class CodiceListinoVenditaAcquistoMG : BaseEntity, IEntityWithTypedKey<CodiceListinoVenditaAcquistoMG.CodiceListinoVenditaAcquistoMGKey> {
        
        #region [ Database informations ]
        
        /// <summary>
        /// Column name for each mapped property, under the table name; every constant here carries
        /// the MG44_ prefix, so renaming a column means editing only its constant.
        /// </summary>
        public static class DatabaseInformations {
            /// <summary>
            /// Table name associated with the entity.
            /// </summary>
            public const string TableName = "MG44_PARMAGLIST";
            
            /// <summary>
            /// Database column name.
            /// </summary>
            public const string Desclist = "MG44_DESCLIST";
            
            /// <summary>
            /// Database column name.
            /// </summary>
            public const string DittaCg18 = "MG44_DITTA_CG18";
            
            /// <summary>
            /// Database column name.
            /// </summary>
            public const string FlgCreazveloce = "MG44_FLGCREAZVELOCE";
            
            /// <summary>
            /// Database column name.
            /// </summary>
            public const string FlgIvacompr = "MG44_FLGIVACOMPR";
            
            /// <summary>
            /// Database column name.
            /// </summary>
            public const string FlgRichmagimp = "MG44_FLGRICHMAGIMP";
            
            /// <summary>
            /// Database column name.
            /// </summary>
            public const string FlgRichprezzo = "MG44_FLGRICHPREZZO";
            
            /// <summary>
            /// Database column name.
            /// </summary>
            public const string FlgRichscimp = "MG44_FLGRICHSCIMP";
            
            /// <summary>
            /// Database column name.
            /// </summary>
            public const string FlgVenacq = "MG44_FLGVENACQ";
            
            /// <summary>
            /// Database column name.
            /// </summary>
            public const string IndArrprezzo = "MG44_INDARRPREZZO";
            
            /// <summary>
            /// Database column name.
            /// </summary>
            public const string IndModriczero = "MG44_INDMODRICZERO";
            
            /// <summary>
            /// Database column name.
            /// </summary>
            public const string IndPropdatafine = "MG44_INDPROPDATAFINE";
            
            /// <summary>
            /// Database column name.
            /// </summary>
            public const string IndPropdataini = "MG44_INDPROPDATAINI";
            
            /// <summary>
            /// Database column name.
            /// </summary>
            public const string Numlist = "MG44_NUMLIST";
            
            /// <summary>
            /// Database column name.
            /// </summary>
            public const string Numlistacqric = "MG44_NUMLISTACQRIC";
            
            /// <summary>
            /// Database column name.
            /// </summary>
            public const string Nummagperc = "MG44_NUMMAGPERC";
            
            /// <summary>
            /// Database column name.
            /// </summary>
            public const string Numscperc = "MG44_NUMSCPERC";
            
            /// <summary>
            /// Database column name.
            /// </summary>
            public const string Percprov = "MG44_PERCPROV";
            
            /// <summary>
            /// Database column name.
            /// </summary>
            public const string Propdatafine = "MG44_PROPDATAFINE";
            
            /// <summary>
            /// Database column name.
            /// </summary>
            public const string Propdataini = "MG44_PROPDATAINI";
            
            /// <summary>
            /// Database column name.
            /// </summary>
            public const string Ricdefault = "MG44_RICDEFAULT";
            
            /// <summary>
            /// Database column name.
            /// </summary>
            public const string ScaglMg02 = "MG44_SCAGL_MG02";
            
            /// <summary>
            /// Database column name.
            /// </summary>
            public const string ValutaCg08 = "MG44_VALUTA_CG08";
        }

        #endregion

        #region [ Informations ]

        /// <summary>
        /// Each constant's value equals the name of the property it is named after, the same
        /// strings the setters pass to OnPropertyChanging and OnPropertyChanged. EntityName and
        /// EntitySetName equal the names of the entity class and its collection class.
        /// </summary>
        public static class Informations {
            /// <summary>
            /// Entity name.
            /// </summary>
            public const string EntityName = "CodiceListinoVenditaAcquistoMG";

            /// <summary>
            /// EntitySet name.
            /// </summary>
            public const string EntitySetName = "CodiceListinoVenditaAcquistoMGSet";

            /// <summary>
            /// Description.
            /// </summary>
            public const string Desclist = "Desclist";

            /// <summary>
            /// Description.
            /// </summary>
            public const string DittaCg18 = "DittaCg18";

            /// <summary>
            /// Description.
            /// </summary>
            public const string FlgCreazveloce = "FlgCreazveloce";

            /// <summary>
            /// Description.
            /// </summary>
            public const string FlgIvacompr = "FlgIvacompr";

            /// <summary>
            /// Description.
            /// </summary>
            public const string FlgRichmagimp = "FlgRichmagimp";

            /// <summary>
            /// Description.
            /// </summary>
            public const string FlgRichprezzo = "FlgRichprezzo";

            /// <summary>
            /// Description.
            /// </summary>
            public const string FlgRichscimp = "FlgRichscimp";

            /// <summary>
            /// Description.
            /// </summary>
            public const string FlgVenacq = "FlgVenacq";

            /// <summary>
            /// Description.
            /// </summary>
            public const string IndArrprezzo = "IndArrprezzo";

            /// <summary>
            /// Description.
            /// </summary>
            public const string IndModriczero = "IndModriczero";

            /// <summary>
            /// Description.
            /// </summary>
            public const string IndPropdatafine = "IndPropdatafine";

            /// <summary>
            /// Description.
            /// </summary>
            public const string IndPropdataini = "IndPropdataini";

            /// <summary>
            /// Description.
            /// </summary>
            public const string Numlist = "Numlist";

            /// <summary>
            /// Description.
            /// </summary>
            public const string Numlistacqric = "Numlistacqric";

            /// <summary>
            /// Description.
            /// </summary>
            public const string Nummagperc = "Nummagperc";

            /// <summary>
            /// Description.
            /// </summary>
            public const string Numscperc = "Numscperc";

            /// <summary>
            /// Description.
            /// </summary>
            public const string Percprov = "Percprov";

            /// <summary>
            /// Description.
            /// </summary>
            public const string Propdatafine = "Propdatafine";

            /// <summary>
            /// Description.
            /// </summary>
            public const string Propdataini = "Propdataini";

            /// <summary>
            /// Description.
            /// </summary>
            public const string Ricdefault = "Ricdefault";

            /// <summary>
            /// Description.
            /// </summary>
            public const string ScaglMg02 = "ScaglMg02";

            /// <summary>
            /// Description.
            /// </summary>
            public const string ValutaCg08 = "ValutaCg08";
        }
        
        
        /// <summary>
        /// Characterizing entity class that defines a primary key.
        /// </summary>
        [DataContract(IsReference=true)]
        public class CodiceListinoVenditaAcquistoMGKey : BaseKey {
            #region [ Fields ]
            /// <summary>
            /// Backing copies of the key values, read and written only while the key has no
            /// EntityOwner.
            /// </summary>
            private decimal _dittaCg18;
            
            private decimal _flgVenacq;
            
            private decimal _numlist;
            #endregion
            
            #region [ Constructors ]
            /// <summary>
            /// Creates a key with no owning entity, as returned by CreateKey(); its properties then
            /// work only on the private fields.
            /// </summary>
            public CodiceListinoVenditaAcquistoMGKey() {
            }
            
            /// <summary>
            /// Used by CreateKey(IEntity); the entity is handed to the base constructor.
            /// </summary>
            public CodiceListinoVenditaAcquistoMGKey(CodiceListinoVenditaAcquistoMG currentEntity)
                : base(currentEntity) {
            }
            #endregion
            
            #region [ Properties ]
            /// <summary>
            /// Key part that mirrors the entity's DittaCg18, one of the three values Equals and
            /// GetHashCode use.
            /// </summary>
            [DataMember]
            public decimal DittaCg18 {
                get {
                    // With an owner, the live entity value wins and the private field is ignored,
                    // so the key follows later edits to the entity.
                    if ((base.EntityOwner != null)) {
                        return ((CodiceListinoVenditaAcquistoMG)(base.EntityOwner)).DittaCg18;
                    }
                    return _dittaCg18;
                }
                // Writes both the private copy and the owner, so setting a key part changes the
                // entity and goes through its setter, which raises change events only if the value
                // differs.
                set {
                    _dittaCg18 = value;
                    if ((base.EntityOwner != null)) {
                        ((CodiceListinoVenditaAcquistoMG)(base.EntityOwner)).DittaCg18 = value;
                    }
                }
            }
            
            /// <summary>
            /// Key part mirroring the entity's FlgVenacq, with the same read-from-owner and
            /// write-through rules as DittaCg18.
            /// </summary>
            [DataMember]
            public decimal FlgVenacq {
                get {
                    if ((base.EntityOwner != null)) {
                        return ((CodiceListinoVenditaAcquistoMG)(base.EntityOwner)).FlgVenacq;
                    }
                    return _flgVenacq;
                }
                set {
                    _flgVenacq = value;
                    if ((base.EntityOwner != null)) {
                        ((CodiceListinoVenditaAcquistoMG)(base.EntityOwner)).FlgVenacq = value;
                    }
                }
            }
            
            /// <summary>
            /// Key part mirroring the entity's Numlist, with the same read-from-owner and
            /// write-through rules as DittaCg18.
            /// </summary>
            [DataMember]
            public decimal Numlist {
                get {
                    if ((base.EntityOwner != null)) {
                        return ((CodiceListinoVenditaAcquistoMG)(base.EntityOwner)).Numlist;
                    }
                    return _numlist;
                }
                set {
                    _numlist = value;
                    if ((base.EntityOwner != null)) {
                        ((CodiceListinoVenditaAcquistoMG)(base.EntityOwner)).Numlist = value;
                    }
                }
            }
            #endregion
        }
        #endregion
        
        #region [ Constructors ]
        
        /// <summary>
        /// Creates a new instance of CodiceListinoVenditaAcquistoMG class.
        /// </summary>
        public CodiceListinoVenditaAcquistoMG() {
        }
        #endregion
        
        #region [ Properties ]
        
        /// <summary>
        /// Current value of the entity's key.
        /// </summary>
        public CodiceListinoVenditaAcquistoMGKey CurrentKey {
            get {
                // Casts the key held by the base through IEntityWithKey; a null key passes through
                // as null, while a key of another type throws InvalidCastException.
                return ((CodiceListinoVenditaAcquistoMGKey)(((IEntityWithKey)this).CurrentKey));
            }
        }
        #endregion

        #region [ Methods ]
        
        /// <summary>
        /// Indicates whether the current object is equal to another object of the same type.
        /// </summary>
        /// <param name="obj"> An object to compare with this object.</param>
        /// <returns>
        /// true if the current object is equal to the other parameter; otherwise, false.
        /// </returns>
        public override bool Equals(object obj) {
            // Must stay first: the explicit cast below throws InvalidCastException for an obj that
            // is not this type.
            if ((base.Equals(obj) == false)) {
                return false;
            }
            
            CodiceListinoVenditaAcquistoMG other = ((CodiceListinoVenditaAcquistoMG)(obj));
            // Only the three key values are compared, so two entities with DittaCg18 1, FlgVenacq
            // 0 and Numlist 5 but different Desclist pass this step. The values are compared as
            // boxed decimals, so 1.0m and 1m count as equal.
            if ((object.Equals(DittaCg18, other.DittaCg18) == false) 
                        || (object.Equals(FlgVenacq, other.FlgVenacq) == false) 
                        || (object.Equals(Numlist, other.Numlist) == false)) {
                return false;
            }
            
            // Even with matching keys, a false result from the base check for added items makes
            // the entities unequal.
            if ((base.CustomEqualityEvaluationForAddedItems(other) == false)) {
                return false;
            }
            
            // When the class does not implement ICanExtendEntityEquals, equal keys are enough;
            // otherwise ExtendEquals makes the final decision.
            ICanExtendEntityEquals<CodiceListinoVenditaAcquistoMG> extendedObj = (this as ICanExtendEntityEquals<CodiceListinoVenditaAcquistoMG>);
            if ((extendedObj == null)) {
                return true;
            }
            
            return extendedObj.ExtendEquals(other);
        }
        
        /// <summary>
        /// Serves as a hash function for a particular type. 
        /// </summary>
        /// <returns>
        /// A hash code for the current object.
        /// </returns>
        public override int GetHashCode() {
            // XOR of the key hashes keeps equal keys on equal hashes, as Equals requires. Because
            // XOR ignores which field a value sits in, DittaCg18 1 with Numlist 2 hashes the same
            // as DittaCg18 2 with Numlist 1. The key properties have public setters, so the hash
            // changes when they change; an entity held in a hashed collection should keep its key
            // unchanged while there.
            int result = (DittaCg18.GetHashCode() ^ FlgVenacq.GetHashCode() ^ Numlist.GetHashCode());
            ICanExtendEntityEquals<CodiceListinoVenditaAcquistoMG> extendedObj = (this as ICanExtendEntityEquals<CodiceListinoVenditaAcquistoMG>);
            if ((extendedObj == null)) {
                return result;
            }
            
            // Mixes in the extension hash only when Equals would also consult the extension,
            // keeping the two methods consistent.
            return (result ^ extendedObj.ExtendGetHashCode());
        }
        
        /// <summary>
        /// Operator == overloading.
        /// </summary>
        public static bool operator ==(CodiceListinoVenditaAcquistoMG obj, CodiceListinoVenditaAcquistoMG other) {
            // The cast to object keeps the null test from calling this operator again; two nulls
            // are equal, and a null left side with a non-null right side is not.
            if (((object)obj == null)) {
                return ((object)other == null);
            }
            
            // A non-null left side delegates to Equals, so the key comparison and extension hooks
            // apply to == as well.
            return obj.Equals(other);
        }
        
        /// <summary>
        /// Operator != overloading.
        /// </summary>
        public static bool operator !=(CodiceListinoVenditaAcquistoMG obj, CodiceListinoVenditaAcquistoMG other) {
            // Plain negation of ==, so it follows the same null rules and key comparison.
            return (obj == other == false);
        }
        
        /// <summary>
        /// Create the entity key.
        /// </summary>
        /// <returns>An instance of CodiceListinoVenditaAcquistoMGKey class.</returns>
        public override IEntityKey CreateKey() {
            // Key without an owning entity; its values live only in its own fields until set.
            return new CodiceListinoVenditaAcquistoMGKey();
        }
        
        /// <summary>
        /// Create the entity key.
        /// </summary>
        /// <param name="currentEntity">Entity owner of the key.</param>
        /// <returns>An instance of CodiceListinoVenditaAcquistoMGKey class.</returns>
        public override IEntityKey CreateKey(IEntity currentEntity) {
            // The cast throws InvalidCastException if currentEntity is not a
            // CodiceListinoVenditaAcquistoMG.
            return new CodiceListinoVenditaAcquistoMGKey(((CodiceListinoVenditaAcquistoMG)(currentEntity)));
        }
        #endregion
        
        #region [ Fields ]
        /// <summary>
        /// One backing field per column in DatabaseInformations; each setter compares against its
        /// field before raising any event.
        /// </summary>
        private string _desclist;
        
        /// <summary>
        /// Key value, also reached through CodiceListinoVenditaAcquistoMGKey.DittaCg18 when the key
        /// has this entity as owner.
        /// </summary>
        private decimal _dittaCg18;
        
        private decimal _flgCreazveloce;
        
        private decimal _flgIvacompr;
        
        private decimal _flgRichmagimp;
        
        private decimal _flgRichprezzo;
        
        private decimal _flgRichscimp;
        
        /// <summary>
        /// Key value, also reached through CodiceListinoVenditaAcquistoMGKey.FlgVenacq.
        /// </summary>
        private decimal _flgVenacq;
        
        private decimal _indArrprezzo;
        
        private decimal _indModriczero;
        
        private decimal _indPropdatafine;
        
        private decimal _indPropdataini;
        
        /// <summary>
        /// Key value, also reached through CodiceListinoVenditaAcquistoMGKey.Numlist.
        /// </summary>
        private decimal _numlist;
        
        /// <summary>
        /// Each nullable field backs a property without MandatoryAttribute, and each non-nullable
        /// decimal backs one that has it.
        /// </summary>
        private System.Nullable<decimal> _numlistacqric;
        
        private decimal _nummagperc;
        
        private decimal _numscperc;
        
        private System.Nullable<decimal> _percprov;
        
        private System.Nullable<System.DateTime> _propdatafine;
        
        private System.Nullable<System.DateTime> _propdataini;
        
        private System.Nullable<decimal> _ricdefault;
        
        private System.Nullable<decimal> _scaglMg02;
        
        /// <summary>
        /// Backing field for the second string column, limited to 4 characters by its property
        /// attribute.
        /// </summary>
        private string _valutaCg08;
        #endregion

        #region [ Entity properties ]
        /// <summary>
        /// Description.
        /// </summary>
        [MandatoryAttribute()]
        [DataMember()]
        [MaxTextLengthAttribute(30)]
        public string Desclist {
            // Returns the stored reference as is; it is null until first set.
            get {
                return _desclist;
            }
            set {
                // object.Equals suppresses events when the value is unchanged, and a null value
                // compared with a null field counts as unchanged. String comparison is ordinal, so
                // a change of letter case alone still raises events.
                if ((object.Equals(value, _desclist) == false)) {
                    // Changing is raised before the assignment and Changed after it, so listeners
                    // of the first event still see the old value.
                    OnPropertyChanging("Desclist");
                    _desclist = value;
                    OnPropertyChanged("Desclist");
                }
            }
        }
        
        /// <summary>
        /// Description.
        /// </summary>
        [DataMember()]
        [MandatoryAttribute()]
        [WellFormedNumberAttribute(5, 0)]
        public decimal DittaCg18 {
            get {
                return _dittaCg18;
            }
            // Also reached when the key's DittaCg18 setter writes through; because of the equality
            // test, writing the same value raises no events.
            set {
                if ((object.Equals(value, _dittaCg18) == false)) {
                    OnPropertyChanging("DittaCg18");
                    _dittaCg18 = value;
                    OnPropertyChanged("DittaCg18");
                }
            }
        }
        
        /// <summary>
        /// Description.
        /// </summary>
        [MandatoryAttribute()]
        [DataMember()]
        [WellFormedNumberAttribute(1, 0)]
        public decimal FlgCreazveloce {
            // Plain read of the backing field; no conversion or rounding is applied.
            get {
                return _flgCreazveloce;
            }
            set {
                // Decimals compare by value, not scale, so setting 1.0m when 1m is stored raises
                // no events and keeps the stored 1m.
                if ((object.Equals(value, _flgCreazveloce) == false)) {
                    OnPropertyChanging("FlgCreazveloce");
                    _flgCreazveloce = value;
                    OnPropertyChanged("FlgCreazveloce");
                }
            }
        }
        
        /// <summary>
        /// Description.
        /// </summary>
        [DataMember()]
        [WellFormedNumberAttribute(1, 0)]
        [MandatoryAttribute()]
        public decimal FlgIvacompr {
            get {
                return _flgIvacompr;
            }
            set {
                // Same guard: the events fire only when the value actually differs, and Changing
                // always comes before the assignment.
                if ((object.Equals(value, _flgIvacompr) == false)) {
                    OnPropertyChanging("FlgIvacompr");
                    _flgIvacompr = value;
                    OnPropertyChanged("FlgIvacompr");
                }
            }
        }
        
        /// <summary>
        /// Description.
        /// </summary>
        [DataMember()]
        [WellFormedNumberAttribute(1, 0)]
        [MandatoryAttribute()]
        public decimal FlgRichmagimp {
            get {
                return _flgRichmagimp;
            }
            set {
                // The guard and event order are the same as for the other setters; dropping the
                // guard would raise events on every assignment.
                if ((object.Equals(value, _flgRichmagimp) == false)) {
                    OnPropertyChanging("FlgRichmagimp");
                    _flgRichmagimp = value;
                    OnPropertyChanged("FlgRichmagimp");
                }
            }
        }
        
        /// <summary>
        /// Description.
        /// </summary>
        [MandatoryAttribute()]
        [DataMember()]
        [WellFormedNumberAttribute(1, 0)]
        public decimal FlgRichprezzo {
            get {
                return _flgRichprezzo;
            }
            set {
                // Same pattern; listeners receive the property name as a literal that matches the
                // Informations constant.
                if ((object.Equals(value, _flgRichprezzo) == false)) {
                    OnPropertyChanging("FlgRichprezzo");
                    _flgRichprezzo = value;
                    OnPropertyChanged("FlgRichprezzo");
                }
            }
        }
        
        /// <summary>
        /// Description.
        /// </summary>
        [MandatoryAttribute()]
        [DataMember()]
        [WellFormedNumberAttribute(1, 0)]
        public decimal FlgRichscimp {
            get {
                return _flgRichscimp;
            }
            set {
                // Same pattern; the string passed to the events must match the property name for
                // listeners to match it.
                if ((object.Equals(value, _flgRichscimp) == false)) {
                    OnPropertyChanging("FlgRichscimp");
                    _flgRichscimp = value;
                    OnPropertyChanged("FlgRichscimp");
                }
            }
        }
        
        /// <summary>
        /// Description.
        /// </summary>
        [DataMember()]
        [WellFormedNumberAttribute(1, 0)]
        [MandatoryAttribute()]
        public decimal FlgVenacq {
            get {
                return _flgVenacq;
            }
            set {
                // Key value: changing it changes the result of Equals and GetHashCode for this
                // entity.
                if ((object.Equals(value, _flgVenacq) == false)) {
                    OnPropertyChanging("FlgVenacq");
                    _flgVenacq = value;
                    OnPropertyChanged("FlgVenacq");
                }
            }
        }
        
        /// <summary>
        /// Description.
        /// </summary>
        [DataMember()]
        [MandatoryAttribute()]
        [WellFormedNumberAttribute(2, 0)]
        public decimal IndArrprezzo {
            get {
                return _indArrprezzo;
            }
            set {
                // Same guard and notification order as the other decimal setters.
                if ((object.Equals(value, _indArrprezzo) == false)) {
                    OnPropertyChanging("IndArrprezzo");
                    _indArrprezzo = value;
                    OnPropertyChanged("IndArrprezzo");
                }
            }
        }
        
        /// <summary>
        /// Description.
        /// </summary>
        [DataMember()]
        [WellFormedNumberAttribute(2, 0)]
        [MandatoryAttribute()]
        public decimal IndModriczero {
            get {
                return _indModriczero;
            }
            set {
                // Same guard and notification order as the other decimal setters.
                if ((object.Equals(value, _indModriczero) == false)) {
                    OnPropertyChanging("IndModriczero");
                    _indModriczero = value;
                    OnPropertyChanged("IndModriczero");
                }
            }
        }
        
        /// <summary>
        /// Description.
        /// </summary>
        [DataMember()]
        [MandatoryAttribute()]
        [WellFormedNumberAttribute(2, 0)]
        public decimal IndPropdatafine {
            get {
                return _indPropdatafine;
            }
            set {
                // Same guard and notification order as the other decimal setters.
                if ((object.Equals(value, _indPropdatafine) == false)) {
                    OnPropertyChanging("IndPropdatafine");
                    _indPropdatafine = value;
                    OnPropertyChanged("IndPropdatafine");
                }
            }
        }
        
        /// <summary>
        /// Description.
        /// </summary>
        [MandatoryAttribute()]
        [DataMember()]
        [WellFormedNumberAttribute(2, 0)]
        public decimal IndPropdataini {
            get {
                return _indPropdataini;
            }
            set {
                // Same guard and notification order as the other decimal setters.
                if ((object.Equals(value, _indPropdataini) == false)) {
                    OnPropertyChanging("IndPropdataini");
                    _indPropdataini = value;
                    OnPropertyChanged("IndPropdataini");
                }
            }
        }
        
        /// <summary>
        /// Description.
        /// </summary>
        [DataMember()]
        [MandatoryAttribute()]
        [WellFormedNumberAttribute(3, 0)]
        public decimal Numlist {
            get {
                return _numlist;
            }
            set {
                // Key value: a change here alters equality and hashing, as with DittaCg18 and
                // FlgVenacq.
                if ((object.Equals(value, _numlist) == false)) {
                    OnPropertyChanging("Numlist");
                    _numlist = value;
                    OnPropertyChanged("Numlist");
                }
            }
        }
        
        /// <summary>
        /// Description.
        /// </summary>
        [DataMember()]
        [WellFormedNumberAttribute(3, 0)]
        public System.Nullable<decimal> Numlistacqric {
            // Nullable, with no MandatoryAttribute; null means no value.
            get {
                return _numlistacqric;
            }
            set {
                // object.Equals on boxed nullables: null against null is unchanged, while null
                // against 0 counts as a change and raises events.
                if ((object.Equals(value, _numlistacqric) == false)) {
                    OnPropertyChanging("Numlistacqric");
                    _numlistacqric = value;
                    OnPropertyChanged("Numlistacqric");
                }
            }
        }
        
        /// <summary>
        /// Description.
        /// </summary>
        [DataMember()]
        [MandatoryAttribute()]
        [WellFormedNumberAttribute(2, 0)]
        public decimal Nummagperc {
            get {
                return _nummagperc;
            }
            set {
                // Same guard and notification order as the other decimal setters.
                if ((object.Equals(value, _nummagperc) == false)) {
                    OnPropertyChanging("Nummagperc");
                    _nummagperc = value;
                    OnPropertyChanged("Nummagperc");
                }
            }
        }
        
        /// <summary>
        /// Description.
        /// </summary>
        [DataMember()]
        [MandatoryAttribute()]
        [WellFormedNumberAttribute(2, 0)]
        public decimal Numscperc {
            get {
                return _numscperc;
            }
            set {
                // Same guard and notification order as the other decimal setters.
                if ((object.Equals(value, _numscperc) == false)) {
                    OnPropertyChanging("Numscperc");
                    _numscperc = value;
                    OnPropertyChanged("Numscperc");
                }
            }
        }
        
        /// <summary>
        /// Description.
        /// </summary>
        [DataMember()]
        [WellFormedNumberAttribute(5, 2)]
        public System.Nullable<decimal> Percprov {
            get {
                return _percprov;
            }
            set {
                // Null and decimal scale follow the rules above: replacing 12.50m with 12.5m
                // raises nothing and keeps 12.50m.
                if ((object.Equals(value, _percprov) == false)) {
                    OnPropertyChanging("Percprov");
                    _percprov = value;
                    OnPropertyChanged("Percprov");
                }
            }
        }
        
        /// <summary>
        /// Description.
        /// </summary>
        [DataMember()]
        public System.Nullable<System.DateTime> Propdatafine {
            // Nullable date; null when the column holds no value.
            get {
                return _propdatafine;
            }
            set {
                // DateTime equality compares ticks only, so a new value that differs only in
                // DateTimeKind is treated as unchanged and not stored.
                if ((object.Equals(value, _propdatafine) == false)) {
                    OnPropertyChanging("Propdatafine");
                    _propdatafine = value;
                    OnPropertyChanged("Propdatafine");
                }
            }
        }
        
        /// <summary>
        /// Description.
        /// </summary>
        [DataMember()]
        public System.Nullable<System.DateTime> Propdataini {
            get {
                return _propdataini;
            }
            set {
                // Same DateTime rule: a value with equal ticks but a different Kind is ignored.
                if ((object.Equals(value, _propdataini) == false)) {
                    OnPropertyChanging("Propdataini");
                    _propdataini = value;
                    OnPropertyChanged("Propdataini");
                }
            }
        }
        
        /// <summary>
        /// Description.
        /// </summary>
        [DataMember()]
        [WellFormedNumberAttribute(5, 2)]
        public System.Nullable<decimal> Ricdefault {
            get {
                return _ricdefault;
            }
            set {
                // Same null and scale rules as Percprov.
                if ((object.Equals(value, _ricdefault) == false)) {
                    OnPropertyChanging("Ricdefault");
                    _ricdefault = value;
                    OnPropertyChanged("Ricdefault");
                }
            }
        }
        
        /// <summary>
        /// Description.
        /// </summary>
        [DataMember()]
        [WellFormedNumberAttribute(2, 0)]
        public System.Nullable<decimal> ScaglMg02 {
            get {
                return _scaglMg02;
            }
            set {
                // Nullable decimal; assigning null over a stored value raises both events.
                if ((object.Equals(value, _scaglMg02) == false)) {
                    OnPropertyChanging("ScaglMg02");
                    _scaglMg02 = value;
                    OnPropertyChanged("ScaglMg02");
                }
            }
        }
        
        /// <summary>
        /// Description.
        /// </summary>
        [MandatoryAttribute()]
        [DataMember()]
        [MaxTextLengthAttribute(4)]
        public string ValutaCg08 {
            get {
                return _valutaCg08;
            }
            set {
                // Ordinal string comparison, so changing only the letter case counts as a change
                // and raises both events.
                if ((object.Equals(value, _valutaCg08) == false)) {
                    OnPropertyChanging("ValutaCg08");
                    _valutaCg08 = value;
                    OnPropertyChanged("ValutaCg08");
                }
            }
        }
        #endregion


        /// <summary>
        /// Runs once, before the type is first used.
        /// </summary>
        static CodiceListinoVenditaAcquistoMG() {
            // Makes TypeDescriptor-based attribute lookups on this class also return the
            // attributes declared on the validations class.
            TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(CodiceListinoVenditaAcquistoMG), typeof(CodiceListinoVenditaAcquistoMG_Validations)), typeof(CodiceListinoVenditaAcquistoMG));
        }
    }
    
    /// <summary>
    /// Type: EntityCollection.
    /// Collection of CodiceListinoVenditaAcquistoMG.
    /// </summary>
    [DataContract()]
    public class CodiceListinoVenditaAcquistoMGSet : EntityCollection<CodiceListinoVenditaAcquistoMG> {

        #region [ Constructors ]
        
        /// <summary>
        /// Creates a new instance of CodiceListinoVenditaAcquistoMGSet class.
        /// </summary>
        public CodiceListinoVenditaAcquistoMGSet() {
        }
        
        /// <summary>
        /// Creates a new instance of CodiceListinoVenditaAcquistoMGSet class.
        /// </summary>
        /// <param name="list"> The list whose elements are copied into the collection.</param>
        public CodiceListinoVenditaAcquistoMGSet(System.Collections.Generic.List<CodiceListinoVenditaAcquistoMG> list)
            : base(list) {
        }
        
        /// <summary>
        /// Creates a new collection that contains entity passed.
        /// </summary>
        /// <param name="entity">Entity that might have other entities (collection's elements) in relation with it.</param>
        public CodiceListinoVenditaAcquistoMGSet(BaseEntity entity)
            : base(entity) {
        }
        #endregion
    }
}
