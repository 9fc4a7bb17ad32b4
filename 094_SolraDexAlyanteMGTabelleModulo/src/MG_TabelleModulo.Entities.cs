/*
 * Defines two serializable domain entities, each mapped to one database table. The first is a
 * per-document block record identified by four values, three of which come from a parent
 * classification entity. The second is a CIG/CUP link record identified by an integer Id and tied
 * to a customer/supplier parent and three referenced entities. Fields that come from the parent
 * read through the parent while one is attached, and are copied into private fields when the
 * parent is assigned. Assigning a reference property copies the referenced entity's identifying
 * values into private scalar fields. Each entity has a nested key class that reads and writes
 * through the owning entity whenever one is bound.
 */
namespace SolraDex.Alyante.MG_TabelleModulo {
    using SolraDex.AlyCE.DomainModel;
    using System;
    using System.ComponentModel;
    using System.ComponentModel.DataAnnotations;
    using System.Runtime.Serialization;
    using SolraDex.AlyCE.DomainModel.Validations;
    using SolraDex.Alyante.CO_Extendibility;
    
    /// <summary>
    /// Equality and hashing use four values: CliforCg44, CodDocumMg36, DittaCg18 and TipocfCg44.
    /// CodRischioMg2a, Datarischio and FlgDocbloc are plain data.
    /// </summary>
    [DataContract(IsReference=true)]
    [MetadataType(typeof(CliForBloccoDocumentoMG_Validations))]
    public class CliForBloccoDocumentoMG : BaseEntity, IEntityWithTypedKey<CliForBloccoDocumentoMG.CliForBloccoDocumentoMGKey> {
        /// <summary>
        /// These fields back the parent-derived properties only while the entity has no Parent.
        /// Once a Parent is attached, the getters read from the parent instead.
        /// </summary>
        private decimal _cliforCg44;
        private string _codDocumMg36;
        private string _codRischioMg2a;
        private Nullable<DateTime> _datarischio;
        private decimal _dittaCg18;
        private decimal _flgDocbloc;
        private decimal _tipocfCg44;
        
        /// <summary>
        /// Registers the validations class as an associated metadata provider with TypeDescriptor.
        /// As a result, attributes declared on CliForBloccoDocumentoMG_Validations are reported for
        /// this type by any code that inspects it through TypeDescriptor.
        /// </summary>
        static CliForBloccoDocumentoMG() {
            TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(CliForBloccoDocumentoMG), typeof(CliForBloccoDocumentoMG_Validations)), typeof(CliForBloccoDocumentoMG));
        }
        
        public CliForBloccoDocumentoMG() {
        }
        
        [MandatoryAttribute()]
        [WellFormedNumberAttribute(8, 0)]
        [DataMemberAttribute()]
        internal decimal CliforCg44 {
            // While attached, the value is fetched from the parent by name through
            // GetPropertyValue. The cast unboxes the result, so the parent must return a boxed
            // decimal. When detached, the private field is returned.
            get {
                if ((Parent != null)) {
                   return ((decimal)(Parent.GetPropertyValue("CliforCg44")));
                }
                else {
                   return _cliforCg44;
                }
            }
            // Notifications and the key update happen only when the value changes and no Parent is
            // attached. In every other case the value is stored silently. This includes the copy
            // made by the Parent setter, which runs after ParentEntity is already set.
            private set {
                if (((object.Equals(value, _cliforCg44) == false) 
                            && (Parent == null))) {
                    this.OnPropertyChanging("CliforCg44");
                    _cliforCg44 = value;
                    // The key setter writes its own field and then assigns the same value back to
                    // this property. The value now equals _cliforCg44, so that second call takes
                    // the silent branch and does not recurse.
                    CurrentKey.CliforCg44 = value;
                    this.OnPropertyChanged("CliforCg44");
                }
                else {
                   _cliforCg44 = value;
                }
            }
        }
        
        [MandatoryAttribute()]
        [MaxTextLengthAttribute(14)]
        [DataMemberAttribute()]
        public string CodDocumMg36 {
            get {
                return _codDocumMg36;
            }
            // Notifications are raised only on an actual change. The comparison uses
            // object.Equals, so assigning null over null or an equal string is a no-op.
            set {
                if ((object.Equals(value, _codDocumMg36) == false)) {
                    this.OnPropertyChanging("CodDocumMg36");
                    _codDocumMg36 = value;
                    this.OnPropertyChanged("CodDocumMg36");
                }
            }
        }
        
        /// <summary>
        /// This optional code is limited to three characters by MaxTextLengthAttribute and is not
        /// part of equality.
        /// </summary>
        [MaxTextLengthAttribute(3)]
        [DataMemberAttribute()]
        public string CodRischioMg2a {
            get {
                return _codRischioMg2a;
            }
            set {
                if ((object.Equals(value, _codRischioMg2a) == false)) {
                    this.OnPropertyChanging("CodRischioMg2a");
                    _codRischioMg2a = value;
                    this.OnPropertyChanged("CodRischioMg2a");
                }
            }
        }
        
        [DataMemberAttribute()]
        public Nullable<DateTime> Datarischio {
            get {
                return _datarischio;
            }
            // Nullable values are compared by object.Equals, so null to null is no change, and
            // null to a date (or the reverse) is a change.
            set {
                if ((object.Equals(value, _datarischio) == false)) {
                    this.OnPropertyChanging("Datarischio");
                    _datarischio = value;
                    this.OnPropertyChanged("Datarischio");
                }
            }
        }
        
        [MandatoryAttribute()]
        [WellFormedNumberAttribute(5, 0)]
        [DataMemberAttribute()]
        internal decimal DittaCg18 {
            // Same pattern as CliforCg44: the value is read from the parent while attached and
            // taken from the backing field otherwise.
            get {
                if ((Parent != null)) {
                   return ((decimal)(Parent.GetPropertyValue("DittaCg18")));
                }
                else {
                   return _dittaCg18;
                }
            }
            // Pushes into CurrentKey only when detached and changed. When the Parent setter copies
            // a value in, it lands in the backing field without any notification.
            private set {
                if (((object.Equals(value, _dittaCg18) == false) 
                            && (Parent == null))) {
                    this.OnPropertyChanging("DittaCg18");
                    _dittaCg18 = value;
                    CurrentKey.DittaCg18 = value;
                    this.OnPropertyChanged("DittaCg18");
                }
                else {
                   _dittaCg18 = value;
                }
            }
        }
        
        [WellFormedNumberAttribute(1, 0)]
        [MandatoryAttribute()]
        [DataMemberAttribute()]
        public decimal FlgDocbloc {
            get {
                return _flgDocbloc;
            }
            set {
                if ((object.Equals(value, _flgDocbloc) == false)) {
                    this.OnPropertyChanging("FlgDocbloc");
                    _flgDocbloc = value;
                    this.OnPropertyChanged("FlgDocbloc");
                }
            }
        }
        
        [WellFormedNumberAttribute(1, 0)]
        [MandatoryAttribute()]
        [DataMemberAttribute()]
        internal decimal TipocfCg44 {
            // Reads the parent's TipocfCg44 by name while attached. The decimal cast requires the
            // parent to return a boxed decimal.
            get {
                if ((Parent != null)) {
                   return ((decimal)(Parent.GetPropertyValue("TipocfCg44")));
                }
                else {
                   return _tipocfCg44;
                }
            }
            // Same guarded pattern as the other two parent-derived setters: notify and update the
            // key only when detached and changed.
            private set {
                if (((object.Equals(value, _tipocfCg44) == false) 
                            && (Parent == null))) {
                    this.OnPropertyChanging("TipocfCg44");
                    _tipocfCg44 = value;
                    CurrentKey.TipocfCg44 = value;
                    this.OnPropertyChanged("TipocfCg44");
                }
                else {
                   _tipocfCg44 = value;
                }
            }
        }
        
        /// <summary>
        /// Casts the base key to the typed key. This works because CreateKey, overridden below,
        /// builds CliForBloccoDocumentoMGKey instances.
        /// </summary>
        public CliForBloccoDocumentoMGKey CurrentKey {
            get {
                return ((CliForBloccoDocumentoMGKey)(((IEntityWithKey)this).CurrentKey));
            }
        }
        
        [DataMemberAttribute()]
        public CliForClassificazioniMG Parent {
            get {
                // The parent is stored in the base ParentEntity. The as-cast returns null if that
                // slot holds an entity of a different type.
                return (((IEntity)this).ParentEntity as CliForClassificazioniMG);
            }
            internal set {
                if ((object.Equals(value, ((IEntity)this).ParentEntity) == false)) {
                    // ParentEntity is set before the three copies below. The getters therefore
                    // read from the new parent, and the private setters store the values into the
                    // backing fields so they persist. If Parent is later set to null, the fields
                    // keep these last copied values.
                    this.OnPropertyChanging("Parent");
                    ((IEntity)this).ParentEntity = value;
                    if ((value != null)) {
                        this.CliforCg44 = ((decimal)(Parent.GetPropertyValue("CliforCg44")));
                        this.DittaCg18 = ((decimal)(Parent.GetPropertyValue("DittaCg18")));
                        this.TipocfCg44 = ((decimal)(Parent.GetPropertyValue("TipocfCg44")));
                    }
                    this.OnPropertyChanged("Parent");
                }
            }
        }
        
        /// <summary>
        /// The cast below depends on base.Equals returning false for objects that are not
        /// CliForBloccoDocumentoMG. Any other object reaching the cast would raise
        /// InvalidCastException.
        /// </summary>
        public override bool Equals(object obj) {
            if ((base.Equals(obj) == false)) {
                return false;
            }
            CliForBloccoDocumentoMG ingoingEntity = ((CliForBloccoDocumentoMG)(obj));
            // Compares the four identifying values in turn. CodDocumMg36 uses object.Equals, so
            // two null codes count as equal.
            if ((this.CliforCg44.Equals(ingoingEntity.CliforCg44) == false)) {
                return false;
            }
            if ((object.Equals(this.CodDocumMg36, ingoingEntity.CodDocumMg36) == false)) {
                return false;
            }
            if ((this.DittaCg18.Equals(ingoingEntity.DittaCg18) == false)) {
                return false;
            }
            if ((this.TipocfCg44.Equals(ingoingEntity.TipocfCg44) == false)) {
                return false;
            }
            // Even when all four values match, the base evaluation of added items can still reject
            // the match.
            if ((base.CustomEqualityEvaluationForAddedItems(ingoingEntity) == false)) {
                return false;
            }
            // If a subclass or partial implements ICanExtendEntityEquals, its ExtendEquals decides
            // the final result. Without an extender, matching values are enough.
            ICanExtendEntityEquals<CliForBloccoDocumentoMG> extender = (this as ICanExtendEntityEquals<CliForBloccoDocumentoMG>);
            if ((extender == null)) {
                return true;
            }
            return extender.ExtendEquals(ingoingEntity);
        }
        
        public override int GetHashCode() {
            // XORs the hashes of the four values Equals compares, with a null CodDocumMg36
            // contributing 0. Equal values cancel out: if CliforCg44 and DittaCg18 are both 7,
            // their identical hashes combine to 0.
            int baseHash = ((this.CliforCg44.GetHashCode()
                        ^ ((this.CodDocumMg36 != null) 
                        ? this.CodDocumMg36.GetHashCode()
                        : 0))
                        ^ (this.DittaCg18.GetHashCode() ^ this.TipocfCg44.GetHashCode()));
            // The extender's hash is folded in only when an extender exists, which keeps the hash
            // consistent with the extended Equals.
            ICanExtendEntityEquals<CliForBloccoDocumentoMG> extender = (this as ICanExtendEntityEquals<CliForBloccoDocumentoMG>);
            if ((extender == null)) {
                return baseHash;
            }
            return (baseHash ^ extender.ExtendGetHashCode());
        }
        
        /// <summary>
        /// Uses object.Equals rather than == for the null checks, which avoids calling this
        /// operator recursively. Two nulls are equal, and a single null is unequal. Two non-null
        /// operands go through the overridden Equals.
        /// </summary>
        public static bool operator ==(CliForBloccoDocumentoMG obj, CliForBloccoDocumentoMG other) {
            if ((object.Equals(obj, null) == true)) {
                return (object.Equals(other, null) == true);
            }
            return obj.Equals(other);
        }
        
        public static bool operator !=(CliForBloccoDocumentoMG obj, CliForBloccoDocumentoMG other) {
            // Simply negates the == operator, so both operators always agree.
            return (obj == other == false);
        }
        
        /// <summary>
        /// Produces a key with no owning entity. Such a key stores its values in its own fields.
        /// </summary>
        public override IEntityKey CreateKey() {
            return new CliForBloccoDocumentoMGKey();
        }
        
        /// <summary>
        /// Builds a key bound to the given entity through the BaseKey constructor. The cast throws
        /// if an entity of another type is passed.
        /// </summary>
        public override IEntityKey CreateKey(IEntity currentEntity) {
            return new CliForBloccoDocumentoMGKey(((CliForBloccoDocumentoMG)(currentEntity)));
        }
        
        [DataContract(IsReference=true)]
        public class CliForBloccoDocumentoMGKey : BaseKey {
            private decimal _cliforCg44;
            private string _codDocumMg36;
            private decimal _dittaCg18;
            private decimal _tipocfCg44;
            
            public CliForBloccoDocumentoMGKey() {
            }
            
            public CliForBloccoDocumentoMGKey(CliForBloccoDocumentoMG currentEntity) : 
                    base(currentEntity) {
            }
            
            [DataMemberAttribute()]
            public decimal CliforCg44 {
                // When the owner has a Parent, the owner's getter returns the parent's value. A
                // value written through this key then does not show up when the key is read.
                get {
                    if ((this.EntityOwner != null)) {
                        return ((CliForBloccoDocumentoMG)(this.EntityOwner)).CliforCg44;
                    }
                    else {
                        return _cliforCg44;
                    }
                }
                set {
                    _cliforCg44 = value;
                    if ((this.EntityOwner != null)) {
                        ((CliForBloccoDocumentoMG)(this.EntityOwner)).CliforCg44 = value;
                    }
                }
            }
            
            [DataMemberAttribute()]
            public string CodDocumMg36 {
                get {
                    if ((this.EntityOwner != null)) {
                        return ((CliForBloccoDocumentoMG)(this.EntityOwner)).CodDocumMg36;
                    }
                    else {
                        return _codDocumMg36;
                    }
                }
                // Forwarding to the owner's public CodDocumMg36 setter raises change notifications
                // on the entity whenever the value differs.
                set {
                    _codDocumMg36 = value;
                    if ((this.EntityOwner != null)) {
                        ((CliForBloccoDocumentoMG)(this.EntityOwner)).CodDocumMg36 = value;
                    }
                }
            }
            
            [DataMemberAttribute()]
            public decimal DittaCg18 {
                get {
                    if ((this.EntityOwner != null)) {
                        return ((CliForBloccoDocumentoMG)(this.EntityOwner)).DittaCg18;
                    }
                    else {
                        return _dittaCg18;
                    }
                }
                set {
                    _dittaCg18 = value;
                    if ((this.EntityOwner != null)) {
                        ((CliForBloccoDocumentoMG)(this.EntityOwner)).DittaCg18 = value;
                    }
                }
            }
            
            [DataMemberAttribute()]
            public decimal TipocfCg44 {
                get {
                    if ((this.EntityOwner != null)) {
                        return ((CliForBloccoDocumentoMG)(this.EntityOwner)).TipocfCg44;
                    }
                    else {
                        return _tipocfCg44;
                    }
                }
                set {
                    _tipocfCg44 = value;
                    if ((this.EntityOwner != null)) {
                        ((CliForBloccoDocumentoMG)(this.EntityOwner)).TipocfCg44 = value;
                    }
                }
            }
        }
        
        /// <summary>
        /// Maps the table and each stored property to its database column name. Parent has no
        /// column of its own here.
        /// </summary>
        public static class DatabaseInformations {
            
            public const string TableName = "MG1G_CLIFORBLOCDOC";
            
            public const string CliforCg44 = "MG1G_CLIFOR_CG44";
            
            public const string CodDocumMg36 = "MG1G_CODDOCUM_MG36";
            
            public const string CodRischioMg2a = "MG1G_CODRISCHIO_MG2A";
            
            public const string Datarischio = "MG1G_DATARISCHIO";
            
            public const string DittaCg18 = "MG1G_DITTA_CG18";
            
            public const string FlgDocbloc = "MG1G_FLGDOCBLOC";
            
            public const string TipocfCg44 = "MG1G_TIPOCF_CG44";
        }
        
        /// <summary>
        /// Holds the entity name, the entity set name, and the property names as strings. These
        /// match the names passed to OnPropertyChanging and OnPropertyChanged.
        /// </summary>
        public static class Informations {
            
            public const string EntityName = "CliForBloccoDocumentoMG";
            
            public const string EntitySetName = "CliForBloccoDocumentoMGSet";
            
            public const string CliforCg44 = "CliforCg44";
            
            public const string CodDocumMg36 = "CodDocumMg36";
            
            public const string CodRischioMg2a = "CodRischioMg2a";
            
            public const string Datarischio = "Datarischio";
            
            public const string DittaCg18 = "DittaCg18";
            
            public const string FlgDocbloc = "FlgDocbloc";
            
            public const string TipocfCg44 = "TipocfCg44";
            
            public const string Parent = "Parent";
        }
    }
}
namespace SolraDex.Alyante.MG_TabelleModulo {
    using SolraDex.AlyCE.DomainModel;
    using System;
    using System.ComponentModel;
    using System.ComponentModel.DataAnnotations;
    using System.Runtime.Serialization;
    using SolraDex.AlyCE.DomainModel.Validations;
    using SolraDex.Alyante.CO_Extendibility;
    using SolraDex.Alyante.CO_TabelleModulo;
    
    /// <summary>
    /// Equality and hashing use only Id. The customer/supplier values come from a
    /// ClienteFornitoreMG parent, while the CIG/CUP, bank and bank-account values come from the
    /// three external relation properties.
    /// </summary>
    [DataContract(IsReference=true)]
    [MetadataType(typeof(CliForCIGCUPMG_Validations))]
    public class CliForCIGCUPMG : BaseEntity, IEntityWithTypedKey<CliForCIGCUPMG.CliForCIGCUPMGKey> {
        /// <summary>
        /// The scalar fields store values copied from the parent or from the referenced entities.
        /// The last three fields hold the referenced entities themselves.
        /// </summary>
        private decimal _cliforCg44;
        private decimal _dittaCg18;
        private int _id;
        private Nullable<decimal> _progREf08;
        private Nullable<byte> _progRMg35;
        private decimal _tipocfCg44;
        private int _idcigcupCo1h;
        private AnagraficaCIGCUPCO _codiceCIGCUP;
        private AziendaBancaCO _bancaAziendale;
        private CliForContoCorrenteMG _cliForCC;
        
        static CliForCIGCUPMG() {
            TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(CliForCIGCUPMG), typeof(CliForCIGCUPMG_Validations)), typeof(CliForCIGCUPMG));
        }
        
        public CliForCIGCUPMG() {
        }
        
        [MandatoryAttribute()]
        [DataMemberAttribute()]
        [WellFormedNumberAttribute(8, 0)]
        internal decimal CliforCg44 {
            // The parent exposes this value under the name "CliFor", not "CliforCg44". The lookup
            // string must follow the parent's naming.
            get {
                if ((Parent != null)) {
                   return ((decimal)(Parent.GetPropertyValue("CliFor")));
                }
                else {
                   return _cliforCg44;
                }
            }
            // Unlike the block entity, this setter does not touch CurrentKey, because the key
            // holds only Id. Notifications fire only when detached and changed.
            private set {
                if (((object.Equals(value, _cliforCg44) == false) 
                            && (Parent == null))) {
                    this.OnPropertyChanging("CliforCg44");
                    _cliforCg44 = value;
                    this.OnPropertyChanged("CliforCg44");
                }
                else {
                   _cliforCg44 = value;
                }
            }
        }
        
        [MandatoryAttribute()]
        [DataMemberAttribute()]
        [WellFormedNumberAttribute(5, 0)]
        internal decimal DittaCg18 {
            get {
                if ((Parent != null)) {
                   return ((decimal)(Parent.GetPropertyValue("DittaCg18")));
                }
                else {
                   return _dittaCg18;
                }
            }
            private set {
                if (((object.Equals(value, _dittaCg18) == false) 
                            && (Parent == null))) {
                    this.OnPropertyChanging("DittaCg18");
                    _dittaCg18 = value;
                    this.OnPropertyChanged("DittaCg18");
                }
                else {
                   _dittaCg18 = value;
                }
            }
        }
        
        [MandatoryAttribute()]
        [DataMemberAttribute()]
        [WellFormedNumberAttribute(10, 0)]
        public int Id {
            get {
                return _id;
            }
            set {
                if ((object.Equals(value, _id) == false)) {
                    this.OnPropertyChanging("Id");
                    _id = value;
                    this.OnPropertyChanged("Id");
                }
            }
        }
        
        [DataMemberAttribute()]
        [WellFormedNumberAttribute(3, 0)]
        internal Nullable<decimal> ProgREf08 {
            get {
                return _progREf08;
            }
            private set {
                if ((object.Equals(value, _progREf08) == false)) {
                    this.OnPropertyChanging("ProgREf08");
                    _progREf08 = value;
                    this.OnPropertyChanged("ProgREf08");
                }
            }
        }
        
        [DataMemberAttribute()]
        internal Nullable<byte> ProgRMg35 {
            get {
                return _progRMg35;
            }
            private set {
                if ((object.Equals(value, _progRMg35) == false)) {
                    this.OnPropertyChanging("ProgRMg35");
                    _progRMg35 = value;
                    this.OnPropertyChanged("ProgRMg35");
                }
            }
        }
        
        [MandatoryAttribute()]
        [DataMemberAttribute()]
        [WellFormedNumberAttribute(1, 0)]
        internal decimal TipocfCg44 {
            get {
                if ((Parent != null)) {
                   // The parent exposes this value under the name "TipoCf".
                   return ((decimal)(Parent.GetPropertyValue("TipoCf")));
                }
                else {
                   return _tipocfCg44;
                }
            }
            private set {
                if (((object.Equals(value, _tipocfCg44) == false) 
                            && (Parent == null))) {
                    this.OnPropertyChanging("TipocfCg44");
                    _tipocfCg44 = value;
                    this.OnPropertyChanged("TipocfCg44");
                }
                else {
                   _tipocfCg44 = value;
                }
            }
        }
        
        [DataMemberAttribute()]
        [WellFormedNumberAttribute(10, 0)]
        [MandatoryAttribute()]
        internal int IdcigcupCo1h {
            get {
                return _idcigcupCo1h;
            }
            private set {
                if ((object.Equals(value, _idcigcupCo1h) == false)) {
                    this.OnPropertyChanging("IdcigcupCo1h");
                    _idcigcupCo1h = value;
                    this.OnPropertyChanged("IdcigcupCo1h");
                }
            }
        }
        
        public CliForCIGCUPMGKey CurrentKey {
            get {
                return ((CliForCIGCUPMGKey)(((IEntityWithKey)this).CurrentKey));
            }
        }
        
        [DataMemberAttribute()]
        public ClienteFornitoreMG Parent {
            get {
                return (((IEntity)this).ParentEntity as ClienteFornitoreMG);
            }
            internal set {
                // ParentEntity is assigned before the copies below, so the copied values are read
                // from the new parent. The copies themselves store silently into the backing
                // fields.
                if ((object.Equals(value, ((IEntity)this).ParentEntity) == false)) {
                    this.OnPropertyChanging("Parent");
                    ((IEntity)this).ParentEntity = value;
                    if ((value != null)) {
                        this.CliforCg44 = ((decimal)(Parent.GetPropertyValue("CliFor")));
                        this.DittaCg18 = ((decimal)(Parent.GetPropertyValue("DittaCg18")));
                        this.TipocfCg44 = ((decimal)(Parent.GetPropertyValue("TipoCf")));
                    }
                    this.OnPropertyChanged("Parent");
                }
            }
        }
        
        [ExternalRelationAttribute()]
        [DataMemberAttribute()]
        [MandatoryAttribute()]
        public AnagraficaCIGCUPCO CodiceCIGCUP {
            get {
                return _codiceCIGCUP;
            }
            // Copies the referenced entity's Id into IdcigcupCo1h between the changing and changed
            // notifications. For example, assigning an entity whose Id is 42 sets IdcigcupCo1h to
            // 42, and assigning null sets it to 0.
            set {
                if ((object.Equals(value, _codiceCIGCUP) == false)) {
                    this.OnPropertyChanging("CodiceCIGCUP");
                    _codiceCIGCUP = value;
                    if ((value != null)) {
                        this.IdcigcupCo1h = ((int)(CodiceCIGCUP.GetPropertyValue("Id")));
                    }
                    else {
                        this.IdcigcupCo1h = default(int);
                    }
                    this.OnPropertyChanged("CodiceCIGCUP");
                }
            }
        }
        
        [DataMemberAttribute()]
        [ExternalRelationAttribute()]
        public AziendaBancaCO BancaAziendale {
            get {
                return _bancaAziendale;
            }
            // Copies ProgR from the bank entity. The cast unboxes a decimal, which is then widened
            // to Nullable<decimal>. Clearing the relation sets ProgREf08 to null.
            set {
                if ((object.Equals(value, _bancaAziendale) == false)) {
                    this.OnPropertyChanging("BancaAziendale");
                    _bancaAziendale = value;
                    if ((value != null)) {
                        this.ProgREf08 = ((decimal)(BancaAziendale.GetPropertyValue("ProgR")));
                    }
                    else {
                        this.ProgREf08 = default(Nullable<decimal>);
                    }
                    this.OnPropertyChanged("BancaAziendale");
                }
            }
        }
        
        [DataMemberAttribute()]
        [ExternalRelationAttribute()]
        public CliForContoCorrenteMG CliForCC {
            get {
                return _cliForCC;
            }
            // Copies three values from the bank-account entity. CliforCg44 and TipocfCg44 also
            // come from Parent. While a Parent is attached, these copies go silently into the
            // backing fields and the getters keep returning the parent's values.
            set {
                if ((object.Equals(value, _cliForCC) == false)) {
                    this.OnPropertyChanging("CliForCC");
                    _cliForCC = value;
                    if ((value != null)) {
                        this.CliforCg44 = ((decimal)(CliForCC.GetPropertyValue("CliforCg44")));
                        // The value is unboxed as a byte, so the account entity must return a
                        // boxed byte for ProgR.
                        this.ProgRMg35 = ((byte)(CliForCC.GetPropertyValue("ProgR")));
                        this.TipocfCg44 = ((decimal)(CliForCC.GetPropertyValue("TipocfCg44")));
                    }
                    else {
                        this.CliforCg44 = ((decimal)(0));
                        this.ProgRMg35 = default(Nullable<byte>);
                        this.TipocfCg44 = ((decimal)(0));
                    }
                    this.OnPropertyChanged("CliForCC");
                }
            }
        }
        
        /// <summary>
        /// Hands the key to the base LoadExternal under the property name "CodiceCIGCUP". That name
        /// matches the Informations constant for this relation.
        /// </summary>
        public void SetExternal_CodiceCIGCUP_FromKey(AnagraficaCIGCUPCO.AnagraficaCIGCUPCOKey externalKey) {
            this.LoadExternal("CodiceCIGCUP", externalKey);
        }
        
        /// <summary>
        /// Same as above, for the BancaAziendale relation.
        /// </summary>
        public void SetExternal_BancaAziendale_FromKey(AziendaBancaCO.AziendaBancaCOKey externalKey) {
            this.LoadExternal("BancaAziendale", externalKey);
        }
        
        /// <summary>
        /// Same as above, for the CliForCC relation.
        /// </summary>
        public void SetExternal_CliForCC_FromKey(CliForContoCorrenteMG.CliForContoCorrenteMGKey externalKey) {
            this.LoadExternal("CliForCC", externalKey);
        }
        
        /// <summary>
        /// Only Id is compared after the base check. Two instances with the same Id but different
        /// relations are equal, provided the added-item evaluation and any extender also pass.
        /// </summary>
        public override bool Equals(object obj) {
            if ((base.Equals(obj) == false)) {
                return false;
            }
            CliForCIGCUPMG ingoingEntity = ((CliForCIGCUPMG)(obj));
            if ((this.Id.Equals(ingoingEntity.Id) == false)) {
                return false;
            }
            if ((base.CustomEqualityEvaluationForAddedItems(ingoingEntity) == false)) {
                return false;
            }
            ICanExtendEntityEquals<CliForCIGCUPMG> extender = (this as ICanExtendEntityEquals<CliForCIGCUPMG>);
            if ((extender == null)) {
                return true;
            }
            return extender.ExtendEquals(ingoingEntity);
        }
        
        public override int GetHashCode() {
            // Hashes only Id, which matches the single value that Equals compares.
            int baseHash = this.Id.GetHashCode();
            ICanExtendEntityEquals<CliForCIGCUPMG> extender = (this as ICanExtendEntityEquals<CliForCIGCUPMG>);
            if ((extender == null)) {
                return baseHash;
            }
            return (baseHash ^ extender.ExtendGetHashCode());
        }
        
        /// <summary>
        /// Handles null the same way as the block entity's operator: two nulls are equal and a
        /// single null is not.
        /// </summary>
        public static bool operator ==(CliForCIGCUPMG obj, CliForCIGCUPMG other) {
            if ((object.Equals(obj, null) == true)) {
                return (object.Equals(other, null) == true);
            }
            return obj.Equals(other);
        }
        
        public static bool operator !=(CliForCIGCUPMG obj, CliForCIGCUPMG other) {
            return (obj == other == false);
        }
        
        public override IEntityKey CreateKey() {
            return new CliForCIGCUPMGKey();
        }
        
        public override IEntityKey CreateKey(IEntity currentEntity) {
            return new CliForCIGCUPMGKey(((CliForCIGCUPMG)(currentEntity)));
        }
        
        [DataContract(IsReference=true)]
        public class CliForCIGCUPMGKey : BaseKey {
            private int _id;
            
            public CliForCIGCUPMGKey() {
            }
            
            public CliForCIGCUPMGKey(CliForCIGCUPMG currentEntity) : 
                    base(currentEntity) {
            }
            
            [DataMemberAttribute()]
            public int Id {
                get {
                    if ((this.EntityOwner != null)) {
                        return ((CliForCIGCUPMG)(this.EntityOwner)).Id;
                    }
                    else {
                        return _id;
                    }
                }
                set {
                    _id = value;
                    // Forwarding the Id to the owner goes through the public Id setter, which
                    // raises change notifications on the entity.
                    if ((this.EntityOwner != null)) {
                        ((CliForCIGCUPMG)(this.EntityOwner)).Id = value;
                    }
                }
            }
        }
        
        /// <summary>
        /// Maps this entity's table and columns. The three relation properties and Parent have no
        /// column entries here; they are stored through the scalar values copied from them.
        /// </summary>
        public static class DatabaseInformations {
            
            public const string TableName = "CO1I_CFCIGCUP";
            
            public const string CliforCg44 = "CO1I_CLIFOR_CG44";
            
            public const string DittaCg18 = "CO1I_DITTA_CG18";
            
            public const string Id = "CO1I_ID";
            
            public const string ProgREf08 = "CO1I_PROGR_EF08";
            
            public const string ProgRMg35 = "CO1I_PROGR_MG35";
            
            public const string TipocfCg44 = "CO1I_TIPOCF_CG44";
            
            public const string IdcigcupCo1h = "CO1I_IDCIGCUP_CO1H";
        }
        
        /// <summary>
        /// Also names Parent and the three relation properties, using the same strings passed to
        /// LoadExternal and to the change notifications.
        /// </summary>
        public static class Informations {
            
            public const string EntityName = "CliForCIGCUPMG";
            
            public const string EntitySetName = "CliForCIGCUPMGSet";
            
            public const string CliforCg44 = "CliforCg44";
            
            public const string DittaCg18 = "DittaCg18";
            
            public const string Id = "Id";
            
            public const string ProgREf08 = "ProgREf08";
            
            public const string ProgRMg35 = "ProgRMg35";
            
            public const string TipocfCg44 = "TipocfCg44";
            
            public const string IdcigcupCo1h = "IdcigcupCo1h";
            
            public const string Parent = "Parent";
            
            public const string CodiceCIGCUP = "CodiceCIGCUP";
            
            public const string BancaAziendale = "BancaAziendale";
            
            public const string CliForCC = "CliForCC";
        }
    }
}
