/*
 * Defines a serializable entity for one row of the DO42_DOCCORPORATEI table, holding dated
 * amounts, flags and codes that belong to a DocumentoCorpoMG parent, plus a nested typed key and
 * name constants for its columns and properties. Each public value property raises change
 * notifications only when the new value differs from the stored one. The three key parts
 * (DittaCg18, NumregCo99, ProgRiga) are read from the parent through GetPropertyValue while a
 * parent is attached, and from private fields otherwise. Attaching a parent copies the parent's
 * values into those fields. The key object and the entity forward key reads and writes to each
 * other through EntityOwner, and Equals, GetHashCode and the equality operators compare rows by
 * these three parts.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;

namespace SolraDex.Alyante.MG_Documenti {
    /// <summary>
    /// IsReference=true makes DataContractSerializer keep object identity, so an object reached
    /// twice in the graph, such as a shared parent, is written once and referenced after that.
    /// </summary>
    [DataContract(IsReference=true)]
    [MetadataType(typeof(DocumentoCorpoRateiMG_Validations))]
    public class DocumentoCorpoRateiMG : BaseEntity, IEntityWithTypedKey<DocumentoCorpoRateiMG.DocumentoCorpoRateiMGKey> {
        /// <summary>
        /// Registers DocumentoCorpoRateiMG_Validations as the metadata type with TypeDescriptor, so
        /// the attributes declared there are reported for this class's properties to
        /// TypeDescriptor-based consumers. A static constructor runs once, before the first
        /// instance or static member is used, so the registration comes before any validation.
        /// </summary>
        static DocumentoCorpoRateiMG() {
            TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(DocumentoCorpoRateiMG), typeof(DocumentoCorpoRateiMG_Validations)), typeof(DocumentoCorpoRateiMG));
        }

        public DocumentoCorpoRateiMG() {
        }

        /// <summary>
        /// Every public value property from here down to Percforf follows this pattern. The setter
        /// compares with object.Equals, so assigning the stored value again, or null over null,
        /// raises neither OnPropertyChanging nor OnPropertyChanged and leaves the field unchanged.
        /// </summary>
        [DataMember]
        public DateTime? Adatacomp {
            get {
                return _adatacomp;
            }
            set {
                if ((object.Equals(value, _adatacomp) == false)) {
                    OnPropertyChanging("Adatacomp");
                    _adatacomp = value;
                    OnPropertyChanged("Adatacomp");
                }
            }
        }
        private DateTime? _adatacomp;

        [WellFormedNumber(7, 0)]
        [DataMember]
        public decimal? CodBeneusato {
            get {
                return _codBeneusato;
            }
            set {
                if ((object.Equals(value, _codBeneusato) == false)) {
                    OnPropertyChanging("CodBeneusato");
                    _codBeneusato = value;
                    OnPropertyChanged("CodBeneusato");
                }
            }
        }
        private decimal? _codBeneusato;

        [MaxTextLength(10)]
        [DataMember]
        public string ContoparCg24 {
            get {
                return _contoparCg24;
            }
            set {
                if ((object.Equals(value, _contoparCg24) == false)) {
                    OnPropertyChanging("ContoparCg24");
                    _contoparCg24 = value;
                    OnPropertyChanged("ContoparCg24");
                }
            }
        }
        private string _contoparCg24;

        [DataMember]
        public DateTime? Dadatacomp {
            get {
                return _dadatacomp;
            }
            set {
                if ((object.Equals(value, _dadatacomp) == false)) {
                    OnPropertyChanging("Dadatacomp");
                    _dadatacomp = value;
                    OnPropertyChanged("Dadatacomp");
                }
            }
        }
        private DateTime? _dadatacomp;

        [DataMember]
        public DateTime? Dataregesinc {
            get {
                return _dataregesinc;
            }
            set {
                if ((object.Equals(value, _dataregesinc) == false)) {
                    OnPropertyChanging("Dataregesinc");
                    _dataregesinc = value;
                    OnPropertyChanged("Dataregesinc");
                }
            }
        }
        private DateTime? _dataregesinc;

        [DataMember]
        public DateTime? Dataregesprec {
            get {
                return _dataregesprec;
            }
            set {
                if ((object.Equals(value, _dataregesprec) == false)) {
                    OnPropertyChanging("Dataregesprec");
                    _dataregesprec = value;
                    OnPropertyChanged("Dataregesprec");
                }
            }
        }
        private DateTime? _dataregesprec;

        /// <summary>
        /// Key part with a private setter. While Parent is set, the getter ignores _dittaCg18 and
        /// reads the parent's "Ditta" value on every call, so changes on the parent show up here
        /// without copying. With no parent it returns the stored field.
        /// </summary>
        [Mandatory]
        [WellFormedNumber(5, 0)]
        [DataMember]
        internal decimal DittaCg18 {
            get {
                if ((this.Parent != null)) {
                    decimal res = 0;
                    if (((decimal)(this.Parent.GetPropertyValue("Ditta")) != null)) {
                        res = (decimal)(this.Parent.GetPropertyValue("Ditta"));
                    }
                    return res;
                }
                return _dittaCg18;
            }
            private set {
                // Notifications and the key update happen only when the value changes and no
                // parent is attached. Otherwise, including every assignment made from the Parent
                // setter, the value is stored silently and kept for when the parent is detached.
                if (((object.Equals(value, _dittaCg18) == false) 
                                    && (this.Parent == null))) {
                    OnPropertyChanging("DittaCg18");
                    _dittaCg18 = value;
                    // The field is assigned before the key is updated. If the key's owner is this
                    // entity, the key setter writes the value back here, finds it equal to
                    // _dittaCg18 and takes the else branch, so the round trip stops instead of
                    // recursing.
                    this.CurrentKey.DittaCg18 = value;
                    OnPropertyChanged("DittaCg18");
                }
                else {
                    // While a parent is attached, the getter does not return this stored copy; it
                    // becomes visible again once Parent is set to null.
                    _dittaCg18 = value;
                }
            }
        }
        private decimal _dittaCg18;

        [Mandatory]
        [WellFormedNumber(1, 0)]
        [DataMember]
        public decimal FlgDaav {
            get {
                return _flgDaav;
            }
            set {
                if ((object.Equals(value, _flgDaav) == false)) {
                    OnPropertyChanging("FlgDaav");
                    _flgDaav = value;
                    OnPropertyChanged("FlgDaav");
                }
            }
        }
        private decimal _flgDaav;

        [Mandatory]
        [WellFormedNumber(1, 0)]
        [DataMember]
        public decimal FlgDisatcoge {
            get {
                return _flgDisatcoge;
            }
            set {
                if ((object.Equals(value, _flgDisatcoge) == false)) {
                    OnPropertyChanging("FlgDisatcoge");
                    _flgDisatcoge = value;
                    OnPropertyChanged("FlgDisatcoge");
                }
            }
        }
        private decimal _flgDisatcoge;

        [WellFormedNumber(15, 2)]
        [DataMember]
        public decimal? Importo {
            get {
                return _importo;
            }
            set {
                // decimal.Equals compares value, not scale. With 10.0m stored, assigning 10.00m
                // counts as equal, so no notification fires and the stored value keeps scale 1.
                if ((object.Equals(value, _importo) == false)) {
                    OnPropertyChanging("Importo");
                    _importo = value;
                    OnPropertyChanged("Importo");
                }
            }
        }
        private decimal? _importo;

        [WellFormedNumber(15, 2)]
        [DataMember]
        public decimal? Imprettcostobu {
            get {
                return _imprettcostobu;
            }
            set {
                if ((object.Equals(value, _imprettcostobu) == false)) {
                    OnPropertyChanging("Imprettcostobu");
                    _imprettcostobu = value;
                    OnPropertyChanged("Imprettcostobu");
                }
            }
        }
        private decimal? _imprettcostobu;

        [WellFormedNumber(15, 2)]
        [DataMember]
        public decimal? ImprettcostobuVal {
            get {
                return _imprettcostobuVal;
            }
            set {
                if ((object.Equals(value, _imprettcostobuVal) == false)) {
                    OnPropertyChanging("ImprettcostobuVal");
                    _imprettcostobuVal = value;
                    OnPropertyChanged("ImprettcostobuVal");
                }
            }
        }
        private decimal? _imprettcostobuVal;

        [WellFormedNumber(2, 0)]
        [Mandatory]
        [DataMember]
        public decimal IndTipocomp {
            get {
                return _indTipocomp;
            }
            set {
                if ((object.Equals(value, _indTipocomp) == false)) {
                    OnPropertyChanging("IndTipocomp");
                    _indTipocomp = value;
                    OnPropertyChanged("IndTipocomp");
                }
            }
        }
        private decimal _indTipocomp;

        [WellFormedNumber(2, 0)]
        [Mandatory]
        [DataMember]
        public decimal IndTipomovbu {
            get {
                return _indTipomovbu;
            }
            set {
                if ((object.Equals(value, _indTipomovbu) == false)) {
                    OnPropertyChanging("IndTipomovbu");
                    _indTipomovbu = value;
                    OnPropertyChanged("IndTipomovbu");
                }
            }
        }
        private decimal _indTipomovbu;

        /// <summary>
        /// Same parent-or-field scheme as DittaCg18, reading the parent's "NumReg" value. With no
        /// parent, a null field yields null, which GetHashCode counts as 0.
        /// </summary>
        [MaxTextLength(12)]
        [Mandatory]
        [DataMember]
        internal string NumregCo99 {
            get {
                if ((this.Parent != null)) {
                    string res = default(string);
                    // The parent value is looked up by name on each read; a null result leaves res
                    // at its default of null.
                    if (((string)(this.Parent.GetPropertyValue("NumReg")) != null)) {
                        res = (string)(this.Parent.GetPropertyValue("NumReg"));
                    }
                    return res;
                }
                return _numregCo99;
            }
            private set {
                if (((object.Equals(value, _numregCo99) == false) 
                                    && (this.Parent == null))) {
                    OnPropertyChanging("NumregCo99");
                    _numregCo99 = value;
                    // As for DittaCg18, the field is set first so that the key's write-back ends
                    // in the else branch.
                    this.CurrentKey.NumregCo99 = value;
                    OnPropertyChanged("NumregCo99");
                }
                else {
                    _numregCo99 = value;
                }
            }
        }
        private string _numregCo99;

        [WellFormedNumber(6, 3)]
        [DataMember]
        public decimal? Percforf {
            get {
                return _percforf;
            }
            set {
                if ((object.Equals(value, _percforf) == false)) {
                    OnPropertyChanging("Percforf");
                    _percforf = value;
                    OnPropertyChanged("Percforf");
                }
            }
        }
        private decimal? _percforf;

        /// <summary>
        /// Third key part, taken from the parent's "ProgrRiga" property when a parent is attached;
        /// the parent's property name differs from this one.
        /// </summary>
        [Mandatory]
        [WellFormedNumber(6, 0)]
        [DataMember]
        internal decimal ProgRiga {
            get {
                if ((this.Parent != null)) {
                    decimal res = 0;
                    if (((decimal)(this.Parent.GetPropertyValue("ProgrRiga")) != null)) {
                        res = (decimal)(this.Parent.GetPropertyValue("ProgrRiga"));
                    }
                    return res;
                }
                return _progRiga;
            }
            private set {
                if (((object.Equals(value, _progRiga) == false) 
                                    && (this.Parent == null))) {
                    OnPropertyChanging("ProgRiga");
                    _progRiga = value;
                    this.CurrentKey.ProgRiga = value;
                    OnPropertyChanged("ProgRiga");
                }
                else {
                    _progRiga = value;
                }
            }
        }
        private decimal _progRiga;

        /// <summary>
        /// Hides the base CurrentKey with a typed view of the same IEntityWithKey.CurrentKey
        /// object. The hard cast throws InvalidCastException if that key is of another type; both
        /// CreateKey overloads below produce this type.
        /// </summary>
        public new DocumentoCorpoRateiMGKey CurrentKey {
            get {
                return ((DocumentoCorpoRateiMGKey)(((IEntityWithKey)(this)).CurrentKey));
            }
        }

        #region AssociationParent

        [DataMember]
        public DocumentoCorpoMG Parent {
            get {
                return (((IEntity)(this)).ParentEntity as DocumentoCorpoMG);
            }
            internal set {
                // Acts only on a real change. ParentEntity must be assigned first, because the
                // copy below reads through this.Parent.
                if ((object.Equals(value, ((IEntity)(this)).ParentEntity) == false)) {
                    OnPropertyChanging("Parent");
                    ((IEntity)(this)).ParentEntity = value;
                    // Copies Ditta, NumReg and ProgrRiga from the new parent through the private
                    // setters, which store them silently because Parent is already non-null.
                    // Setting null skips the copy and leaves the last copied values in the fields,
                    // so the entity keeps its key after detaching.
                    if ((value != null)) {
                        this.DittaCg18 = (decimal)(this.Parent.GetPropertyValue("Ditta"));
                        this.NumregCo99 = (string)(this.Parent.GetPropertyValue("NumReg"));
                        this.ProgRiga = (decimal)(this.Parent.GetPropertyValue("ProgrRiga"));
                    }
                    OnPropertyChanged("Parent");
                }
            }
        }

        #endregion

        /// <summary>
        /// Two rows are equal only when all of these agree: the base check, the three key parts,
        /// CustomEqualityEvaluationForAddedItems, and ExtendEquals if this class implements
        /// ICanExtendEntityEquals. The key parts are read through their getters, so they come from
        /// the parents when attached. Non-key properties such as Importo play no part.
        /// </summary>
        public override bool Equals(object obj) {
            if ((base.Equals(obj) == false)) {
                return false;
            }
            DocumentoCorpoRateiMG other = ((DocumentoCorpoRateiMG)(obj));
            if ((object.Equals(this.DittaCg18, other.DittaCg18) == false)) {
                return false;
            }
            if ((object.Equals(this.NumregCo99, other.NumregCo99) == false)) {
                return false;
            }
            if ((object.Equals(this.ProgRiga, other.ProgRiga) == false)) {
                return false;
            }
            if ((this.CustomEqualityEvaluationForAddedItems(other) == false)) {
                return false;
            }
            var extendible = (this as ICanExtendEntityEquals<DocumentoCorpoRateiMG>);
            if ((extendible != null)) {
                return extendible.ExtendEquals(other);
            }
            return true;
        }

        /// <summary>
        /// Combines the three key parts by XOR, with a null NumregCo99 counted as 0, and XORs in
        /// ExtendGetHashCode when the extension interface is implemented. The key parts are read
        /// live from the parent, so the hash changes when the parent's values change or the parent
        /// is swapped. An entity stored in a set or as a dictionary key must not be re-parented
        /// while it is there.
        /// </summary>
        public override int GetHashCode() {
            int result;
            result = (this.DittaCg18.GetHashCode() ^ (((this.NumregCo99 != null)
                        ? this.NumregCo99.GetHashCode()
                        : 0) ^ this.ProgRiga.GetHashCode()));
            var extendible = (this as ICanExtendEntityEquals<DocumentoCorpoRateiMG>);
            if ((extendible != null)) {
                return (result ^ extendible.ExtendGetHashCode());
            }
            return result;
        }

        /// <summary>
        /// Null-aware: both null gives true, a null left with a non-null right gives false, and
        /// otherwise Equals decides. The object casts keep the null tests from calling this
        /// operator recursively.
        /// </summary>
        public static bool operator ==(DocumentoCorpoRateiMG obj, DocumentoCorpoRateiMG other) {
            if (((object)obj != null)) {
                return obj.Equals(other);
            }
            else {
                return ((object)other == null);
            }
        }

        /// <summary>
        /// Defined as the negation of ==, so the same null rules apply.
        /// </summary>
        public static bool operator !=(DocumentoCorpoRateiMG obj, DocumentoCorpoRateiMG other) {
            return (obj == other == false);
        }

        /// <summary>
        /// Creates an unbound key whose parts come from its own fields.
        /// </summary>
        public override IEntityKey CreateKey() {
            return new DocumentoCorpoRateiMGKey();
        }

        /// <summary>
        /// Creates a key tied to the given entity through the base constructor. The cast throws
        /// InvalidCastException if an entity of another type is passed.
        /// </summary>
        public override IEntityKey CreateKey(IEntity currentEntity) {
            return new DocumentoCorpoRateiMGKey(((DocumentoCorpoRateiMG)(currentEntity)));
        }

        /// <summary>
        /// Composite key of DittaCg18, NumregCo99 and ProgRiga. When EntityOwner is set, each
        /// getter reads the owning entity, and each setter writes both its own field and the
        /// entity. Without an owner, the key only holds its own values.
        /// </summary>
        [DataContract(IsReference=true)]
        public class DocumentoCorpoRateiMGKey : BaseKey {
            private decimal _dittaCg18;

            private string _numregCo99;

            private decimal _progRiga;

            public DocumentoCorpoRateiMGKey() {
            }

            public DocumentoCorpoRateiMGKey(DocumentoCorpoRateiMG currentEntity) : 
                    base(currentEntity) {
            }

            [DataMember]
            public decimal DittaCg18 {
                get {
                    if ((this.EntityOwner != null)) {
                        return ((DocumentoCorpoRateiMG)(this.EntityOwner)).DittaCg18;
                    }
                    return _dittaCg18;
                }
                set {
                    // Writing to an owned key goes through the entity's private setter. If that
                    // entity has a parent, the getter above keeps returning the parent's Ditta, so
                    // the value written here is stored but not seen.
                    _dittaCg18 = value;
                    if ((this.EntityOwner != null)) {
                        ((DocumentoCorpoRateiMG)(this.EntityOwner)).DittaCg18 = value;
                    }
                }
            }

            [DataMember]
            public string NumregCo99 {
                get {
                    if ((this.EntityOwner != null)) {
                        return ((DocumentoCorpoRateiMG)(this.EntityOwner)).NumregCo99;
                    }
                    return _numregCo99;
                }
                set {
                    _numregCo99 = value;
                    if ((this.EntityOwner != null)) {
                        ((DocumentoCorpoRateiMG)(this.EntityOwner)).NumregCo99 = value;
                    }
                }
            }

            [DataMember]
            public decimal ProgRiga {
                get {
                    if ((this.EntityOwner != null)) {
                        return ((DocumentoCorpoRateiMG)(this.EntityOwner)).ProgRiga;
                    }
                    return _progRiga;
                }
                set {
                    _progRiga = value;
                    if ((this.EntityOwner != null)) {
                        ((DocumentoCorpoRateiMG)(this.EntityOwner)).ProgRiga = value;
                    }
                }
            }
        }

        #region Metadata

        /// <summary>
        /// Physical table and column names, one constant for each of the seventeen value
        /// properties, all with the DO42_ prefix.
        /// </summary>
        public static class DatabaseInformations {

            public const string TableName = "DO42_DOCCORPORATEI";

            public const string Adatacomp = "DO42_ADATACOMP";

            public const string CodBeneusato = "DO42_CODBENEUSATO";

            public const string ContoparCg24 = "DO42_CONTOPAR_CG24";

            public const string Dadatacomp = "DO42_DADATACOMP";

            public const string Dataregesinc = "DO42_DATAREGESINC";

            public const string Dataregesprec = "DO42_DATAREGESPREC";

            public const string DittaCg18 = "DO42_DITTA_CG18";

            public const string FlgDaav = "DO42_FLGDAAV";

            public const string FlgDisatcoge = "DO42_FLGDISATCOGE";

            public const string Importo = "DO42_IMPORTO";

            public const string Imprettcostobu = "DO42_IMPRETTCOSTOBU";

            public const string ImprettcostobuVal = "DO42_IMPRETTCOSTOBU_VAL";

            public const string IndTipocomp = "DO42_INDTIPOCOMP";

            public const string IndTipomovbu = "DO42_INDTIPOMOVBU";

            public const string NumregCo99 = "DO42_NUMREG_CO99";

            public const string Percforf = "DO42_PERCFORF";

            public const string ProgRiga = "DO42_PROGRIGA";
        }

        /// <summary>
        /// Entity and entity set names plus property name constants. Each property value matches
        /// the exact string the matching setter passes to OnPropertyChanging and OnPropertyChanged,
        /// so renaming a property means keeping its constant and its notification strings aligned.
        /// </summary>
        public static class Informations {

            public const string EntityName = "DocumentoCorpoRateiMG";

            public const string EntitySetName = "DocumentoCorpoRateiMGSet";

            #region Properties

            public const string Adatacomp = "Adatacomp";

            public const string CodBeneusato = "CodBeneusato";

            public const string ContoparCg24 = "ContoparCg24";

            public const string Dadatacomp = "Dadatacomp";

            public const string Dataregesinc = "Dataregesinc";

            public const string Dataregesprec = "Dataregesprec";

            public const string DittaCg18 = "DittaCg18";

            public const string FlgDaav = "FlgDaav";

            public const string FlgDisatcoge = "FlgDisatcoge";

            public const string Importo = "Importo";

            public const string Imprettcostobu = "Imprettcostobu";

            public const string ImprettcostobuVal = "ImprettcostobuVal";

            public const string IndTipocomp = "IndTipocomp";

            public const string IndTipomovbu = "IndTipomovbu";

            public const string NumregCo99 = "NumregCo99";

            public const string Percforf = "Percforf";

            public const string ProgRiga = "ProgRiga";
            #endregion

            #region Associations

            /// <summary>
            /// Name of the Parent association, the same string the Parent setter raises in its
            /// notifications.
            /// </summary>
            public const string Parent = "Parent";
            #endregion
        }
        #endregion
    }
}
