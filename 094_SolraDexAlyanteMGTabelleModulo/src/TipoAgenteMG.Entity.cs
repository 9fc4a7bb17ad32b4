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
    using SolraDex.AlyCE.Shared.Contracts.MetaData;
    
    
    /// <summary>
    /// Classe di Entity relativa alla tabella dei Tipi di agente.
    /// </summary>
    [DataContract(IsReference = true)]
    [MetadataType(typeof(TipoAgenteMG_Validations))]
    public partial class TipoAgenteMG : BaseEntity, IEntityWithTypedKey<TipoAgenteMG.TipoAgenteMGKey>
    {
        #region Costanti di tipo pubblico.
    
    
        /// <summary>
        /// Property name constants. Codice and DittaCg18 together form the key.
        /// </summary>
        public static class Informations
        {

            /// <summary>
            /// Nome dell'entità rappresentata dalla classe (<see cref="SolraDex.Alyante.MG_TabelleModulo.TipoAgenteMG" />).
            /// </summary>
            public const string EntityName = "TipoAgenteMG";

            /// <summary>
            /// Nome della collezione rappresentata dalla classe (<see cref="SolraDex.Alyante.MG_TabelleModulo.TipoAgenteMG" />).
            /// </summary>
            public const string EntitySetName = "TipoAgenteMGSet";

            /// <summary>
            /// Nome della proprietà che rappresenta il campo "Codice" sul database.
            /// </summary>
            public const string Codice = "Codice";

            /// <summary>
            /// Nome della proprietà che rappresenta il campo "Descr" sul database.
            /// </summary>
            public const string Descr = "Descr";

            /// <summary>
            /// Nome della proprietà che rappresenta il campo "Ditta" sul database.
            /// </summary>
            public const string DittaCg18 = "DittaCg18";
        }        
        
        
        #endregion
        
        #region Costanti di tipo privato.
         
         
        private byte _codice;
    
        private string _descr;
    
        private decimal _dittaCg18;
        #endregion
        
        #region Static constructor.
        static TipoAgenteMG()
        {
            // Registers TipoAgenteMG_Validations with TypeDescriptor so its attributes are seen
            // through TypeDescriptor-based inspection, such as DataAnnotations validation. This
            // runs once, before the type's first use.
            TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(TipoAgenteMG), typeof(TipoAgenteMG_Validations)), typeof(TipoAgenteMG));
        }
        #endregion
        
        #region Constructors.
        /// <summary>
        /// There are no child sets and no parent, so nothing is set up. Codice and DittaCg18 start
        /// at 0 until assigned.
        /// </summary>
        public TipoAgenteMG()
        {
        }
        #endregion
        
        #region Accesso ai campi.
        #region Codice
        
        /// <summary>
        /// Ottiene e imposta la proprietà, che corrisponde al campo "MG1P_CODICE" della tabella "MG1P_TIPOAGENTE" in modalità lettura e scrittura.
        /// </summary>
        /// <value>Campo di tipo "byte".</value>
        [DataMember()]
        [Mandatory()]
        public byte Codice {
            get {
                return this._codice;
            }
            set {
                // Unlike OpzioneMG, the key values here are public, no parent overrides them, and
                // every change raises notifications. Changing Codice or DittaCg18 changes both
                // Equals and the hash.
                if ((value != this._codice))
                {
                    this.OnPropertyChanging("Codice");
                    this._codice = value;
                    this.OnPropertyChanged("Codice");
                }
            }
        }
        #endregion
        #region Descr
        
        /// <summary>
        /// Ottiene e imposta la proprietà, che corrisponde al campo "MG1P_DESCR" della tabella "MG1P_TIPOAGENTE" in modalità lettura e scrittura.
        /// </summary>
        /// <value>Campo di tipo "string".</value>
        [MaxTextLength(255)]
        [DataMember()]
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
        /// Ottiene e imposta la proprietà, che corrisponde al campo "MG1P_DITTA_CG18" della tabella "MG1P_TIPOAGENTE" in modalità lettura e scrittura.
        /// </summary>
        /// <value>Campo di tipo "decimal".</value>
        [WellFormedNumber(5, 0)]
        [DataMember()]
        [Mandatory()]
        public decimal DittaCg18 {
            get {
                return this._dittaCg18;
            }
            set {
                if ((value != this._dittaCg18))
                {
                    this.OnPropertyChanging("DittaCg18");
                    this._dittaCg18 = value;
                    this.OnPropertyChanged("DittaCg18");
                }
            }
        }
        #endregion
        #endregion
        
        #region Key proxy.
        public TipoAgenteMGKey CurrentKey {
            get { return ((TipoAgenteMGKey)(((IEntityWithKey)(this)).CurrentKey)); }
        }
        #endregion
        
        #region Metodi custom.
        public override bool Equals(object obj) {
            // The cast below relies on base.Equals having already returned false for null and for
            // objects of other types.
            if ((base.Equals(obj) == false)) {
                return false;
            }
            TipoAgenteMG o = ((TipoAgenteMG)(obj));
            // Equality is by key only: Codice and DittaCg18. Descr is ignored, so two rows that
            // differ only in description compare equal.
            if ((Object.Equals(this.Codice, o.Codice) == false))
            {
                return false;
            }
            if ((Object.Equals(this.DittaCg18, o.DittaCg18) == false))
            {
                return false;
            }
            if ((this.CustomEqualityEvaluationForAddedItems(o) == false))
            {
                return false;
            }
            ICanExtendEntityEquals<TipoAgenteMG> extendedEntity = (this as ICanExtendEntityEquals<TipoAgenteMG>);
            if ((extendedEntity == default(ICanExtendEntityEquals<TipoAgenteMG>)))
            {
                return true;
            }
            return extendedEntity.ExtendEquals(o);
        }
        
        public override int GetHashCode() {
            // XOR of the two key values, consistent with Equals. Do not change them while the
            // entity is held in a hash-based collection.
            int hash = (this.Codice.GetHashCode() ^ this.DittaCg18.GetHashCode());
            ICanExtendEntityEquals<TipoAgenteMG> extendedEntity = (this as ICanExtendEntityEquals<TipoAgenteMG>);
            if ((extendedEntity == default(ICanExtendEntityEquals<TipoAgenteMG>)))
            {
                return hash;
            }
            else {
                return (hash ^ extendedEntity.ExtendGetHashCode());
            }
        }
        
        public static bool operator == (TipoAgenteMG obj, TipoAgenteMG other) {
            return ((Object.ReferenceEquals(obj, null))
                        ? (Object.ReferenceEquals(other, null))
                        : obj.Equals(other));
        }
        
        public static bool operator != (TipoAgenteMG obj, TipoAgenteMG other) {
            return (obj == other == false);
        }
        #endregion
        
        #region Chiave primaria.
        /// <summary>
        /// The parameterless key keeps its own values. The overload taking an entity passes it to
        /// BaseKey so the key properties work through it.
        /// </summary>
        public override IEntityKey CreateKey() {
            return new TipoAgenteMGKey();
        }
        
        public override IEntityKey CreateKey(IEntity currentEntity) {
            return new TipoAgenteMGKey(((TipoAgenteMG)(currentEntity)));
        }
        
        [DataContract(IsReference = true)]
        public class TipoAgenteMGKey : BaseKey {
        
            private byte _codice;
        
            private decimal _dittaCg18;
        
            public TipoAgenteMGKey() {
            }
        
            public TipoAgenteMGKey(TipoAgenteMG currentEntity) : 
                    base(currentEntity) {
            }
        
            [DataMember()]
            public byte Codice {
                get {
                    // While an owner is set, reads come from the entity. Writes are stored locally
                    // and then forwarded through the entity's public setter, which raises
                    // notifications.
                    if ((base.EntityOwner != default(IEntity)))
                    {
                        return ((TipoAgenteMG)(base.EntityOwner)).Codice;
                    }
                    else {
                        return this._codice;
                    }
                }
                set {
                    this._codice = value;
                    if ((base.EntityOwner != default(IEntity)))
                    {
                        ((TipoAgenteMG)(base.EntityOwner)).Codice = value;
                    }
                }
            }
        
            [DataMember()]
            public decimal DittaCg18 {
                get {
                    if ((base.EntityOwner != default(IEntity)))
                    {
                        return ((TipoAgenteMG)(base.EntityOwner)).DittaCg18;
                    }
                    else {
                        return this._dittaCg18;
                    }
                }
                set {
                    this._dittaCg18 = value;
                    if ((base.EntityOwner != default(IEntity)))
                    {
                        ((TipoAgenteMG)(base.EntityOwner)).DittaCg18 = value;
                    }
                }
            }
        }
        #endregion
        
        #region Database informations.
        /// <summary>
        /// Column names on table MG1P_TIPOAGENTE. They must match the schema.
        /// </summary>
        public static class DatabaseInformations
        {
            /// <summary>
            /// Nome della tabella sulla quale è mappata l'entità <see cref="SolraDex.Alyante.MG_TabelleModulo.TipoAgenteMG" />.
            /// </summary>
            public const string TableName = "MG1P_TIPOAGENTE";

            /// <summary>
            /// Nome colonna che rappresenta la proprietà <see cref="SolraDex.Alyante.MG_TabelleModulo.TipoAgenteMG.Codice" />.
            /// </summary>
            public const string Codice = "MG1P_CODICE";

            /// <summary>
            /// Nome colonna che rappresenta la proprietà <see cref="SolraDex.Alyante.MG_TabelleModulo.TipoAgenteMG.Descr" />.
            /// </summary>
            public const string Descr = "MG1P_DESCR";

            /// <summary>
            /// Nome colonna che rappresenta la proprietà <see cref="SolraDex.Alyante.MG_TabelleModulo.TipoAgenteMG.DittaCg18" />.
            /// </summary>
            public const string DittaCg18 = "MG1P_DITTA_CG18";
        }
        #endregion
    }
}
