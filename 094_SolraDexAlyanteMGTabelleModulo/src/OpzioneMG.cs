namespace SolraDex.Alyante.MG_TabelleModulo
{
    using System;
    using System.CodeDom;
    using System.ComponentModel;
    using System.ComponentModel.DataAnnotations;
    using System.Runtime.Serialization;
    using SolraDex.AlyCE.Common;
    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.DomainModel.Common;
    using SolraDex.AlyCE.DomainModel.Validations;
    using SolraDex.AlyCE.Shared.Contracts.DomainModel;
    using SolraDex.AlyCE.Shared.Contracts.MetaData;
    
    
    [DataContract(IsReference = true)]
    [MetadataType(typeof(OpzioneMG_Validations))]
    public partial class OpzioneMG : BaseEntity, IOpzioneContract, IEntityWithTypedKey<OpzioneMG.OpzioneMGKey>
    {
        #region Costanti di tipo pubblico.
    
    
        /// <summary>
        /// Property names kept as string constants for callers that address members by name. These
        /// are property names, not columns: DatabaseInformations holds the column names.
        /// </summary>
        public static class Informations
        {

            /// <summary>
            /// Nome dell'entità rappresentata dalla classe (<see cref="SolraDex.Alyante.MG_TabelleModulo.OpzioneMG" />).
            /// </summary>
            public const string EntityName = "OpzioneMG";

            /// <summary>
            /// Nome della collezione rappresentata dalla classe (<see cref="SolraDex.Alyante.MG_TabelleModulo.OpzioneMG" />).
            /// </summary>
            public const string EntitySetName = "OpzioneMGSet";

            /// <summary>
            /// Nome della proprietà che rappresenta il campo "Codicevar" sul database.
            /// </summary>
            public const string CodicevarMg5f = "CodicevarMg5f";

            /// <summary>
            /// Nome della proprietà che rappresenta il campo "Descr" sul database.
            /// </summary>
            public const string Descr = "Descr";

            /// <summary>
            /// Nome della proprietà che rappresenta il campo "Ditta" sul database.
            /// </summary>
            public const string DittaCg18 = "DittaCg18";

            /// <summary>
            /// Nome della proprietà che rappresenta il campo "Idmedia" sul database.
            /// </summary>
            public const string IdmediaCg99 = "IdmediaCg99";

            /// <summary>
            /// Nome della proprietà che rappresenta il campo "MG5E_OPZIONE" sul database.
            /// </summary>
            public const string MG5E_OPZIONE = "MG5E_OPZIONE";

            /// <summary>
            /// Nome della proprietà che rappresenta il campo "Percmagg" sul database.
            /// </summary>
            public const string Percmagg = "Percmagg";

            /// <summary>
            /// Nome della proprietà che rappresenta il campo "Prezzo" sul database.
            /// </summary>
            public const string Prezzo = "Prezzo";

            /// <summary>
            /// Nome della proprietà che rappresenta il campo "Qta" sul database.
            /// </summary>
            public const string Qta = "Qta";

            /// <summary>
            /// Nome della proprietà di navigazione "OpzioniLingue" sul database.
            /// </summary>
            public const string OpzioniLingue = "OpzioniLingue";

            /// <summary>
            /// Nome della proprietà di navigazione "OpzioniRaggr" sul database.
            /// </summary>
            public const string OpzioniRaggr = "OpzioniRaggr";

            /// <summary>
            /// Nome della proprietà che rappresenta l'entità padre.
            /// </summary>
            public const string Parent = "Parent";
        }        
        
        
        #endregion
        
        #region Costanti di tipo privato.
         
         
        /// <summary>
        /// _codicevarMg5f and _dittaCg18 are read only while no parent is attached. With a parent,
        /// the CodicevarMg5f and DittaCg18 getters return the parent's values instead.
        /// </summary>
        private string _codicevarMg5f;
    
        private string _descr;
    
        private decimal _dittaCg18;
    
        private decimal? _idmediaCg99;
    
        private string _mG5E_OPZIONE;
    
        private decimal? _percmagg;
    
        private decimal? _prezzo;
    
        private decimal? _qta;
        
        private OpzioneLinguaMGSet _opzioniLingue;
    
        private RaggruppamentoOpzioneMGSet _opzioniRaggr;
        #endregion
        
        #region Accesso ai campi.
        
        /// <summary>
        /// Read through the key, which delegates to this entity while it owns the key. With a
        /// parent attached, this therefore returns the parent's Codicevar.
        /// </summary>
        public string CodiceVariante {
            get { return CurrentKey.CodicevarMg5f; }
        }
        
        public string Descrizione {
            get { return Descr; }
        }
        
        /// <summary>
        /// Same routing as CodiceVariante: the value follows the parent's DittaCg18 while a parent
        /// is attached.
        /// </summary>
        public decimal Ditta {
            get { return CurrentKey.DittaCg18; }
        }
        #endregion
        
        #region Static constructor.
        static OpzioneMG()
        {
            // Registers OpzioneMG_Validations with TypeDescriptor. Its attributes are then seen
            // whenever properties are inspected through TypeDescriptor, as DataAnnotations
            // validation does. This runs once, before the type's first use.
            TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(OpzioneMG), typeof(OpzioneMG_Validations)), typeof(OpzioneMG));
        }
        #endregion
        
        #region Constructors.
        public OpzioneMG()
        {
                // Going through the internal setters registers each set with the base children
                // collections and raises change notifications.
                this.OpzioniLingue = new OpzioneLinguaMGSet(this);
                this.OpzioniRaggr = new RaggruppamentoOpzioneMGSet(this);
        }
        #endregion
        
        #region Accesso ai campi.
        #region CodicevarMg5f
        
        /// <summary>
        /// Ottiene e imposta la proprietà, che corrisponde al campo "MG5E_CODICEVAR_MG5F" della tabella "MG5E_OPZIONI" in modalità lettura e scrittura.
        /// </summary>
        /// <value>Campo di tipo "string".</value>
        [MaxTextLength(20)]
        [DataMember()]
        [Mandatory()]
        internal string CodicevarMg5f {
            get {
                    // With a parent ConfigVarianteMG attached, the value always comes from the
                    // parent's "Codicevar" property and the backing field is ignored. Only a
                    // detached option returns its own field.
                    if ((this.Parent != default(SolraDex.Alyante.MG_TabelleModulo.ConfigVarianteMG)))
                    {
                        string parentVal = ((string)(((SolraDex.AlyCE.DomainModel.IEntityWithProperties)(this.Parent)).GetPropertyValue("Codicevar")));
                        return ((string)(((SolraDex.AlyCE.DomainModel.IEntityWithProperties)(this.Parent)).GetPropertyValue("Codicevar")));
                    }
                    else {
                        return this._codicevarMg5f;
                    }
            }
            private set {
                    // Only a detached option receiving a new value raises notifications and
                    // updates the key. With a parent attached, or with an unchanged value, the
                    // field is written silently.
                    if ((((value != this._codicevarMg5f) 
                                && (this.Parent == default(SolraDex.Alyante.MG_TabelleModulo.ConfigVarianteMG)))))
                    {
                        this.OnPropertyChanging("CodicevarMg5f");
                        // The field is assigned before the key. If the key is owned by this
                        // entity, its setter writes back into this property, and the now-equal
                        // value falls into the else branch instead of repeating the notifications.
                        this._codicevarMg5f = value;
                        this.CurrentKey.CodicevarMg5f = value;
                        this.OnPropertyChanged("CodicevarMg5f");
                    }
                    else {
                        this._codicevarMg5f = value;
                    }
            }
        }
        #endregion
        #region Descr
        
        /// <summary>
        /// Ottiene e imposta la proprietà, che corrisponde al campo "MG5E_DESCR" della tabella "MG5E_OPZIONI" in modalità lettura e scrittura.
        /// </summary>
        /// <value>Campo di tipo "string".</value>
        [MaxTextLength(160)]
        [DataMember()]
        [Mandatory()]
        public string Descr {
            get {
                return this._descr;
            }
            set {
                if ((value != this._descr))
                {
                    this.OnPropertyChanging("Descr");
                    this._descr = value;
                    this.OnPropertyChanged("Descr");
                }
            }
        }
        #endregion
        #region DittaCg18
        
        /// <summary>
        /// Ottiene e imposta la proprietà, che corrisponde al campo "MG5E_DITTA_CG18" della tabella "MG5E_OPZIONI" in modalità lettura e scrittura.
        /// </summary>
        /// <value>Campo di tipo "decimal".</value>
        [WellFormedNumber(5, 0)]
        [DataMember()]
        [Mandatory()]
        internal decimal DittaCg18 {
            get {
                    // Same rule as CodicevarMg5f: while a parent is attached, the parent's
                    // DittaCg18 wins over the field.
                    if ((this.Parent != default(SolraDex.Alyante.MG_TabelleModulo.ConfigVarianteMG)))
                    {
                        decimal parentVal = ((decimal)(((SolraDex.AlyCE.DomainModel.IEntityWithProperties)(this.Parent)).GetPropertyValue("DittaCg18")));
                        return ((decimal)(((SolraDex.AlyCE.DomainModel.IEntityWithProperties)(this.Parent)).GetPropertyValue("DittaCg18")));
                    }
                    else {
                        return this._dittaCg18;
                    }
            }
            private set {
                    // Same order as CodicevarMg5f: field first, then key, so a write-back from an
                    // owned key lands in the silent branch.
                    if ((((value != this._dittaCg18) 
                                && (this.Parent == default(SolraDex.Alyante.MG_TabelleModulo.ConfigVarianteMG)))))
                    {
                        this.OnPropertyChanging("DittaCg18");
                        this._dittaCg18 = value;
                        this.CurrentKey.DittaCg18 = value;
                        this.OnPropertyChanged("DittaCg18");
                    }
                    else {
                        this._dittaCg18 = value;
                    }
            }
        }
        #endregion
        #region IdmediaCg99
        
        /// <summary>
        /// Ottiene e imposta la proprietà, che corrisponde al campo "MG5E_IDMEDIA_CG99" della tabella "MG5E_OPZIONI" in modalità lettura e scrittura.
        /// </summary>
        /// <value>Campo di tipo "decimal".</value>
        [WellFormedNumber(12, 0)]
        [DataMember()]
        public decimal? IdmediaCg99 {
            get {
                return this._idmediaCg99;
            }
            set {
                if ((value != this._idmediaCg99))
                {
                    this.OnPropertyChanging("IdmediaCg99");
                    this._idmediaCg99 = value;
                    this.OnPropertyChanged("IdmediaCg99");
                }
            }
        }
        #endregion
        #region MG5E_OPZIONE
        
        /// <summary>
        /// Ottiene e imposta la proprietà, che corrisponde al campo "MG5E_OPZIONE" della tabella "MG5E_OPZIONI" in modalità lettura e scrittura.
        /// </summary>
        /// <value>Campo di tipo "string".</value>
        [MaxTextLength(20)]
        [DataMember()]
        [Mandatory()]
        public string MG5E_OPZIONE {
            get {
                return this._mG5E_OPZIONE;
            }
            set {
                if ((value != this._mG5E_OPZIONE))
                {
                    this.OnPropertyChanging("MG5E_OPZIONE");
                    this._mG5E_OPZIONE = value;
                    this.OnPropertyChanged("MG5E_OPZIONE");
                }
            }
        }
        #endregion
        #region Percmagg
        
        /// <summary>
        /// Ottiene e imposta la proprietà, che corrisponde al campo "MG5E_PERCMAGG" della tabella "MG5E_OPZIONI" in modalità lettura e scrittura.
        /// </summary>
        /// <value>Campo di tipo "decimal".</value>
        [WellFormedNumber(6, 3)]
        [DataMember()]
        public decimal? Percmagg {
            get {
                return this._percmagg;
            }
            set {
                // Lifted decimal? comparison: null against null counts as unchanged, while null
                // against 0 counts as a change and raises both notifications.
                if ((value != this._percmagg))
                {
                    this.OnPropertyChanging("Percmagg");
                    this._percmagg = value;
                    this.OnPropertyChanged("Percmagg");
                }
            }
        }
        #endregion
        #region Prezzo
        
        /// <summary>
        /// Ottiene e imposta la proprietà, che corrisponde al campo "MG5E_PREZZO" della tabella "MG5E_OPZIONI" in modalità lettura e scrittura.
        /// </summary>
        /// <value>Campo di tipo "decimal".</value>
        [WellFormedNumber(17, 6)]
        [DataMember()]
        public decimal? Prezzo {
            get {
                return this._prezzo;
            }
            set {
                if ((value != this._prezzo))
                {
                    this.OnPropertyChanging("Prezzo");
                    this._prezzo = value;
                    this.OnPropertyChanged("Prezzo");
                }
            }
        }
        #endregion
        #region Qta
        
        /// <summary>
        /// Ottiene e imposta la proprietà, che corrisponde al campo "MG5E_QTA" della tabella "MG5E_OPZIONI" in modalità lettura e scrittura.
        /// </summary>
        /// <value>Campo di tipo "decimal".</value>
        [WellFormedNumber(14, 6)]
        [DataMember()]
        public decimal? Qta {
            get {
                return this._qta;
            }
            set {
                if ((value != this._qta))
                {
                    this.OnPropertyChanging("Qta");
                    this._qta = value;
                    this.OnPropertyChanged("Qta");
                }
            }
        }
        #endregion
        #endregion
        
        #region Key proxy.
        public OpzioneMGKey CurrentKey {
            // The cast expects the base key to be an OpzioneMGKey, which both CreateKey overloads
            // return. A key of any other type makes it throw InvalidCastException.
            get { return ((OpzioneMGKey)(((IEntityWithKey)(this)).CurrentKey)); }
        }
        #endregion
        
        #region Relations.
        #region OpzioniLingue
        [InternalMultipleRelation()]
        [DataMember()]
        public OpzioneLinguaMGSet OpzioniLingue
        {
            get
            {
                // The set is recreated lazily when the field is null, for example after
                // DataContract deserialization, which does not run the constructor. Every new set
                // is also registered with the base children collections.
                if ((this._opzioniLingue == default(OpzioneLinguaMGSet)))
                {
                    this._opzioniLingue = new OpzioneLinguaMGSet(this);
                    base.AddChildrenCollection(this._opzioniLingue);
                }
                return this._opzioniLingue;
            }
            internal set
            {
                // Assigning the set already held does nothing. Otherwise the old set leaves the
                // children collections before the new one is added, so the two are never
                // registered together.
                if ((this._opzioniLingue != value))
                {
                    this.OnPropertyChanging("OpzioniLingue");
                    if ((this._opzioniLingue != default(OpzioneLinguaMGSet)))
                    {
                        base.RemoveChildrenCollection(this._opzioniLingue);
                    }
                    this._opzioniLingue = value;
                    base.AddChildrenCollection(this._opzioniLingue);
                    this.OnPropertyChanged("OpzioniLingue");
                }
            }
        }
        #endregion
        #region OpzioniRaggr
        [DataMember()]
        [InternalMultipleRelation()]
        public RaggruppamentoOpzioneMGSet OpzioniRaggr
        {
            get
            {
                // Same lazy creation as OpzioniLingue.
                if ((this._opzioniRaggr == default(RaggruppamentoOpzioneMGSet)))
                {
                    this._opzioniRaggr = new RaggruppamentoOpzioneMGSet(this);
                    base.AddChildrenCollection(this._opzioniRaggr);
                }
                return this._opzioniRaggr;
            }
            internal set
            {
                // Same swap order as OpzioniLingue: remove the old set, then add the new one.
                if ((this._opzioniRaggr != value))
                {
                    this.OnPropertyChanging("OpzioniRaggr");
                    if ((this._opzioniRaggr != default(RaggruppamentoOpzioneMGSet)))
                    {
                        base.RemoveChildrenCollection(this._opzioniRaggr);
                    }
                    this._opzioniRaggr = value;
                    base.AddChildrenCollection(this._opzioniRaggr);
                    this.OnPropertyChanged("OpzioniRaggr");
                }
            }
        }
        
        /// <summary>
        /// Ottiene lo stato dell'istanza corrente che rappresenta la relazione con l'entità <see cref="SolraDex.Alyante.MG_TabelleModulo.ConfigVarianteMG" /> denominata "<c>Parent</c>".
        /// </summary>
        [DataMember()]
        public ConfigVarianteMG Parent {
            get {
                // The as-cast yields null when no parent is set or when the parent entity is not a
                // ConfigVarianteMG. The key getters then fall back to the local fields.
                return ((IEntity)(this)).ParentEntity as ConfigVarianteMG;
            }
            internal set {
                // Uses Object.Equals, so a different parent instance that compares equal to the
                // current one is not assigned and raises no notification.
                if ((Object.Equals(value, ((IEntity)(this)).ParentEntity) == false))
                {
                    this.OnPropertyChanging("Parent");
                    ((IEntity)(this)).ParentEntity = value;
                    if ((value != default(SolraDex.Alyante.MG_TabelleModulo.ConfigVarianteMG)))
                    {
                        // ParentEntity is already set at this point, so the private setters take
                        // their silent branch. These copies only fill the backing fields; they
                        // neither notify nor touch the key. If the parent is later cleared, the
                        // fields still hold its codes, because assigning null copies nothing.
                        this.CodicevarMg5f = ((string)(this.Parent.GetPropertyValue("Codicevar")));
                        this.DittaCg18 = ((decimal)(this.Parent.GetPropertyValue("DittaCg18")));
                    }
                    this.OnPropertyChanged("Parent");
                }
            }
        }
        #endregion
        #endregion
        
        #region Metodi custom.
        public override bool Equals(object obj) {
            // The cast below relies on base.Equals having already returned false for null and for
            // objects of other types.
            if ((base.Equals(obj) == false)) {
                return false;
            }
            OpzioneMG o = ((OpzioneMG)(obj));
            // Equality is by key only: CodicevarMg5f, DittaCg18 and MG5E_OPZIONE. Description,
            // price, quantity, surcharge and child sets take no part. With a parent attached, the
            // first two come from the parent.
            if ((Object.Equals(this.CodicevarMg5f, o.CodicevarMg5f) == false))
            {
                return false;
            }
            if ((Object.Equals(this.DittaCg18, o.DittaCg18) == false))
            {
                return false;
            }
            if ((Object.Equals(this.MG5E_OPZIONE, o.MG5E_OPZIONE) == false))
            {
                return false;
            }
            if ((this.CustomEqualityEvaluationForAddedItems(o) == false))
            {
                return false;
            }
            // A partial part of this class may implement ICanExtendEntityEquals<OpzioneMG>. Since
            // it is reached only after every key check passes, it can only narrow equality.
            ICanExtendEntityEquals<OpzioneMG> extendedEntity = (this as ICanExtendEntityEquals<OpzioneMG>);
            if ((extendedEntity == default(ICanExtendEntityEquals<OpzioneMG>)))
            {
                return true;
            }
            return extendedEntity.ExtendEquals(o);
        }
        
        public override int GetHashCode() {
            // XOR of the same three key values used by Equals, so equal options hash equally; a
            // null string adds 0. Example: CodicevarMg5f "A" with MG5E_OPZIONE "B" hashes the same
            // as the reverse pair with the same DittaCg18. The hash moves when a key value changes
            // or a parent is attached, so an option must not be re-keyed while held in a
            // hash-based collection.
            int hash = 
                (((this.CodicevarMg5f != default(System.String))
                            ? this.CodicevarMg5f.GetHashCode()
                            : 0) ^ (this.DittaCg18.GetHashCode() ^ ((this.MG5E_OPZIONE != default(System.String))
                            ? this.MG5E_OPZIONE.GetHashCode()
                            : 0)));
            ICanExtendEntityEquals<OpzioneMG> extendedEntity = (this as ICanExtendEntityEquals<OpzioneMG>);
            if ((extendedEntity == default(ICanExtendEntityEquals<OpzioneMG>)))
            {
                return hash;
            }
            else {
                // The extension hash is XORed in, so ExtendGetHashCode has to agree with
                // ExtendEquals.
                return (hash ^ extendedEntity.ExtendGetHashCode());
            }
        }
        
        public static bool operator == (OpzioneMG obj, OpzioneMG other) {
            return (Object.ReferenceEquals(obj, default(SolraDex.Alyante.MG_TabelleModulo.OpzioneMG))
                        ? Object.ReferenceEquals(other, default(SolraDex.Alyante.MG_TabelleModulo.OpzioneMG))
                        : obj.Equals(other));
        }
        
        public static bool operator != (OpzioneMG obj, OpzioneMG other) {
            return (obj == other == false);
        }
        #endregion
        
        #region Chiavi customizzate.
        /// <summary>
        /// The parameterless key keeps its values in its own fields. The overload taking an entity
        /// passes it to BaseKey, and once it is the EntityOwner the key properties read and write
        /// through it.
        /// </summary>
        public override IEntityKey CreateKey() {
            return new OpzioneMGKey();
        }
        
        public override IEntityKey CreateKey(IEntity currentEntity) {
            return new OpzioneMGKey(((OpzioneMG)(currentEntity)));
        }
        
        [DataContract(IsReference = true)]
        public class OpzioneMGKey : BaseKey {
        
            private string _codicevarMg5f;
        
            private decimal _dittaCg18;
        
            private string _mG5E_OPZIONE;
        
            public OpzioneMGKey() {
            }
        
            public OpzioneMGKey(OpzioneMG currentEntity) : 
                    base(currentEntity) {
            }
        
            [DataMember()]
            public string CodicevarMg5f {
                // While an owner is set, the entity is the source of truth and the local field is
                // ignored on read. The setter stores the value locally and then forwards it
                // through the entity's private setter. With a parent attached, that write
                // therefore has no visible effect on the key.
                get {
                    if ((base.EntityOwner != default(IEntity)))
                    {
                        return ((OpzioneMG)(base.EntityOwner)).CodicevarMg5f;
                    }
                    else {
                        return this._codicevarMg5f;
                    }
                }
                set {
                    this._codicevarMg5f = value;
                    if ((base.EntityOwner != default(IEntity)))
                    {
                        ((OpzioneMG)(base.EntityOwner)).CodicevarMg5f = value;
                    }
                }
            }
        
            [DataMember()]
            public decimal DittaCg18 {
                // Same owner-first read and write-through as CodicevarMg5f.
                get {
                    if ((base.EntityOwner != default(IEntity)))
                    {
                        return ((OpzioneMG)(base.EntityOwner)).DittaCg18;
                    }
                    else {
                        return this._dittaCg18;
                    }
                }
                set {
                    this._dittaCg18 = value;
                    if ((base.EntityOwner != default(IEntity)))
                    {
                        ((OpzioneMG)(base.EntityOwner)).DittaCg18 = value;
                    }
                }
            }
        
            [DataMember()]
            public string MG5E_OPZIONE {
                // Same owner-first read as the other key values. The forward goes through the
                // public setter, so it raises change notifications whenever the value differs.
                get {
                    if ((base.EntityOwner != default(IEntity)))
                    {
                        return ((OpzioneMG)(base.EntityOwner)).MG5E_OPZIONE;
                    }
                    else {
                        return this._mG5E_OPZIONE;
                    }
                }
                set {
                    this._mG5E_OPZIONE = value;
                    if ((base.EntityOwner != default(IEntity)))
                    {
                        ((OpzioneMG)(base.EntityOwner)).MG5E_OPZIONE = value;
                    }
                }
            }
        }
        #endregion
        
        #region Database informations.
        /// <summary>
        /// Column names on table MG5E_OPZIONI. Unlike Informations, these are database names and
        /// must match the schema.
        /// </summary>
        public static class DatabaseInformations
        {
            /// <summary>
            /// Nome della tabella sulla quale è mappata l'entità <see cref="SolraDex.Alyante.MG_TabelleModulo.OpzioneMG" />.
            /// </summary>
            public const string TableName = "MG5E_OPZIONI";
    
            /// <summary>
            /// Nome colonna che rappresenta la proprietà <see cref="SolraDex.Alyante.MG_TabelleModulo.OpzioneMG.CodicevarMg5f" />.
            /// </summary>
            public const string CodicevarMg5f = "MG5E_CODICEVAR_MG5F";
    
            /// <summary>
            /// Nome colonna che rappresenta la proprietà <see cref="SolraDex.Alyante.MG_TabelleModulo.OpzioneMG.Descr" />.
            /// </summary>
            public const string Descr = "MG5E_DESCR";
    
            /// <summary>
            /// Nome colonna che rappresenta la proprietà <see cref="SolraDex.Alyante.MG_TabelleModulo.OpzioneMG.DittaCg18" />.
            /// </summary>
            public const string DittaCg18 = "MG5E_DITTA_CG18";
    
            /// <summary>
            /// Nome colonna che rappresenta la proprietà <see cref="SolraDex.Alyante.MG_TabelleModulo.OpzioneMG.IdmediaCg99" />.
            /// </summary>
            public const string IdmediaCg99 = "MG5E_IDMEDIA_CG99";
    
            /// <summary>
            /// Nome colonna che rappresenta la proprietà <see cref="SolraDex.Alyante.MG_TabelleModulo.OpzioneMG.MG5E_OPZIONE" />.
            /// </summary>
            public const string MG5E_OPZIONE = "MG5E_OPZIONE";
    
            /// <summary>
            /// Nome colonna che rappresenta la proprietà <see cref="SolraDex.Alyante.MG_TabelleModulo.OpzioneMG.Percmagg" />.
            /// </summary>
            public const string Percmagg = "MG5E_PERCMAGG";
    
            /// <summary>
            /// Nome colonna che rappresenta la proprietà <see cref="SolraDex.Alyante.MG_TabelleModulo.OpzioneMG.Prezzo" />.
            /// </summary>
            public const string Prezzo = "MG5E_PREZZO";
    
            /// <summary>
            /// Nome colonna che rappresenta la proprietà <see cref="SolraDex.Alyante.MG_TabelleModulo.OpzioneMG.Qta" />.
            /// </summary>
            public const string Qta = "MG5E_QTA";
        }
        #endregion
    }
}
