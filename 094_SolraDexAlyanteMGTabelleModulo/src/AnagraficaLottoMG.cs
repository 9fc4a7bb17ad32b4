namespace SolraDex.Alyante.MG_TabelleModulo
{
    using System.Runtime.Serialization;
    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.DomainModel.Validations;
    using SolraDex.AlyCE.Shared.Contracts.DomainModel;
    using SolraDex.Alyante.CO_Extendibility;
    using System.ComponentModel;
    using System.ComponentModel.DataAnnotations;
    using System;
    using System.Collections.Generic;

    /// <summary>
    /// There are no comments for AnagraficaLottoMG in the schema.
    /// </summary>
    [DataContract(IsReference=true)]
    [MetadataType(typeof(AnagraficaLottoMG_Validations))]
    public partial class AnagraficaLottoMG : BaseEntity, IEntityWithTypedKey<AnagraficaLottoMG.AnagraficaLottoMGKey>, IWithPubblicazioneAttuale
    {
        /// <summary>
        /// Backing fields are written only by the property setters and the constructor. CodArtMg66,
        /// CodLotto, DittaCg18 and OpzioneMg5e form the key and alone drive Equals and GetHashCode.
        /// </summary>
        private string _codArtMg66;
        private string _codLotto;
        private DateTime _datacre;
        private DateTime? _datascad;
        private string _desclotto;
        private decimal _dittaCg18;
        private Guid _guid;
        private decimal? _idmediaCg99;
        private decimal? _lib1;
        private string _note;
        private string _opzioneMg5e;
        private PubblicazioneAttualeCO _pubblicazioneAttualeCO;

        [System.Diagnostics.DebuggerNonUserCode]
        private void PartialConstructor()
        {
            // Every new instance gets a fresh Guid through the property, so change events fire. It
            // is overwritten with the publication's Guid when PubblicazioneAttualeCO is assigned.
            this.Guid = Guid.NewGuid();
        }

        [System.Diagnostics.DebuggerNonUserCode]
        private void PreGet_EntityCode(ref int entityCode)
        {
            // This value is what IWithPubblicazioneAttuale.EntityCode returns. Its caller starts
            // from 0, so dropping this assignment turns the code into 0.
            entityCode = 14;
        }

        [System.Diagnostics.DebuggerNonUserCode]
        static AnagraficaLottoMG()
        {
            // Runs once per AppDomain, before first use of the type. It lets TypeDescriptor-based
            // readers see the attributes declared on AnagraficaLottoMG_Validations as if they were
            // declared on this class.
            TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(AnagraficaLottoMG), typeof(AnagraficaLottoMG_Validations)), typeof(AnagraficaLottoMG));
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="AnagraficaLottoMG"/> class.
        /// </summary>
        [System.Diagnostics.DebuggerNonUserCode]
        public AnagraficaLottoMG()
        {
            // Written to the field, not the property, so no change events fire during
            // construction. The value has Kind Unspecified, so it reads 1753-01-01 00:00 whatever
            // the machine's zone.
            this._datacre = new DateTime(1753, 1, 1);
            // Runs after the field defaults, so the Guid assignment is the last step of
            // construction.
            this.PartialConstructor();
        }

        #region Properties
        /// <summary>
        /// There are no comments for CodArtMg66 in the schema.
        /// </summary>
        [Mandatory]
        [DataMember]
        [System.Diagnostics.DebuggerNonUserCode]
        [MaxTextLength(25)]
        public string CodArtMg66
        {
            get
            {
                return this._codArtMg66;
            }
            set
            {
                // Setting a value equal to the current one raises no events. String equality here
                // is ordinal and case-sensitive, so going from "abc" to "ABC" counts as a change.
                if (!object.Equals(value, this._codArtMg66))
                {
                    // Changing is raised before the field is written and Changed after it, so
                    // handlers of the first see the old value and handlers of the second see the
                    // new one.
                    this.OnPropertyChanging("CodArtMg66");
                    this._codArtMg66 = value;
                    this.OnPropertyChanged("CodArtMg66");
                }
            }
        }

        /// <summary>
        /// There are no comments for CodLotto in the schema.
        /// </summary>
        [Mandatory]
        [DataMember]
        [System.Diagnostics.DebuggerNonUserCode]
        [MaxTextLength(25)]
        public string CodLotto
        {
            get
            {
                return this._codLotto;
            }
            set
            {
                if (!object.Equals(value, this._codLotto))
                {
                    this.OnPropertyChanging("CodLotto");
                    this._codLotto = value;
                    this.OnPropertyChanged("CodLotto");
                }
            }
        }

        /// <summary>
        /// There are no comments for Datacre in the schema.
        /// </summary>
        [DataMember]
        [Mandatory]
        [System.Diagnostics.DebuggerNonUserCode]
        public DateTime Datacre
        {
            get
            {
                return this._datacre;
            }
            set
            {
                // DateTime equality compares ticks only, so a value that differs only in Kind is
                // treated as unchanged and is not stored.
                if (!object.Equals(value, this._datacre))
                {
                    this.OnPropertyChanging("Datacre");
                    this._datacre = value;
                    this.OnPropertyChanged("Datacre");
                }
            }
        }

        /// <summary>
        /// There are no comments for Datascad in the schema.
        /// </summary>
        [DataMember]
        [System.Diagnostics.DebuggerNonUserCode]
        public DateTime? Datascad
        {
            get
            {
                return this._datascad;
            }
            set
            {
                if (!object.Equals(value, this._datascad))
                {
                    this.OnPropertyChanging("Datascad");
                    this._datascad = value;
                    this.OnPropertyChanged("Datascad");
                }
            }
        }

        /// <summary>
        /// There are no comments for Desclotto in the schema.
        /// </summary>
        [DataMember]
        [System.Diagnostics.DebuggerNonUserCode]
        [MaxTextLength(72)]
        public string Desclotto
        {
            get
            {
                return this._desclotto;
            }
            set
            {
                if (!object.Equals(value, this._desclotto))
                {
                    this.OnPropertyChanging("Desclotto");
                    this._desclotto = value;
                    this.OnPropertyChanged("Desclotto");
                }
            }
        }

        /// <summary>
        /// There are no comments for DittaCg18 in the schema.
        /// </summary>
        [Mandatory]
        [WellFormedNumber(5, 0)]
        [DataMember]
        [System.Diagnostics.DebuggerNonUserCode]
        public decimal DittaCg18
        {
            get
            {
                return this._dittaCg18;
            }
            set
            {
                // Decimal equality ignores scale: assigning 5.0m over 5m is seen as no change, and
                // the old scale is kept.
                if (!object.Equals(value, this._dittaCg18))
                {
                    this.OnPropertyChanging("DittaCg18");
                    this._dittaCg18 = value;
                    this.OnPropertyChanged("DittaCg18");
                }
            }
        }

        /// <summary>
        /// There are no comments for Guid in the schema.
        /// </summary>
        [Mandatory]
        [DataMember]
        [System.Diagnostics.DebuggerNonUserCode]
        public Guid Guid
        {
            get
            {
                return this._guid;
            }
            set
            {
                // Also written from the PubblicazioneAttualeCO setter, which nests these events
                // inside that property's own Changing and Changed.
                if (!object.Equals(value, this._guid))
                {
                    this.OnPropertyChanging("Guid");
                    this._guid = value;
                    this.OnPropertyChanged("Guid");
                }
            }
        }

        /// <summary>
        /// There are no comments for IdmediaCg99 in the schema.
        /// </summary>
        [WellFormedNumber(12, 0)]
        [DataMember]
        [System.Diagnostics.DebuggerNonUserCode]
        public decimal? IdmediaCg99
        {
            get
            {
                return this._idmediaCg99;
            }
            set
            {
                if (!object.Equals(value, this._idmediaCg99))
                {
                    this.OnPropertyChanging("IdmediaCg99");
                    this._idmediaCg99 = value;
                    this.OnPropertyChanged("IdmediaCg99");
                }
            }
        }

        /// <summary>
        /// There are no comments for Lib1 in the schema.
        /// </summary>
        [WellFormedNumber(12, 5)]
        [DataMember]
        [System.Diagnostics.DebuggerNonUserCode]
        public decimal? Lib1
        {
            get
            {
                return this._lib1;
            }
            set
            {
                if (!object.Equals(value, this._lib1))
                {
                    this.OnPropertyChanging("Lib1");
                    this._lib1 = value;
                    this.OnPropertyChanged("Lib1");
                }
            }
        }

        /// <summary>
        /// There are no comments for Note in the schema.
        /// </summary>
        [DataMember]
        [System.Diagnostics.DebuggerNonUserCode]
        [MaxTextLength(512)]
        public string Note
        {
            get
            {
                return this._note;
            }
            set
            {
                if (!object.Equals(value, this._note))
                {
                    this.OnPropertyChanging("Note");
                    this._note = value;
                    this.OnPropertyChanged("Note");
                }
            }
        }

        /// <summary>
        /// There are no comments for OpzioneMg5e in the schema.
        /// </summary>
        [DataMember]
        [System.Diagnostics.DebuggerNonUserCode]
        [MaxTextLength(20)]
        public string OpzioneMg5e
        {
            get
            {
                return this._opzioneMg5e;
            }
            set
            {
                if (!object.Equals(value, this._opzioneMg5e))
                {
                    this.OnPropertyChanging("OpzioneMg5e");
                    this._opzioneMg5e = value;
                    this.OnPropertyChanged("OpzioneMg5e");
                }
            }
        }

        /// <summary>
        /// Gets the CurrentKey
        /// </summary>
        [System.Diagnostics.DebuggerNonUserCode]
        public AnagraficaLottoMGKey CurrentKey
        {
            get
            {
                // The cast holds as long as both CreateKey overloads return an
                // AnagraficaLottoMGKey.
                return (AnagraficaLottoMGKey)((IEntityWithKey)this).CurrentKey;
            }
        }
        #endregion 
        #region Navigation Properties
        /// <summary>
        /// Holds the publication detached by setting PubblicazioneAttualeCO to null, so
        /// GetRemovableEntities can hand it over. It is serialized, so the pending removal survives
        /// a round trip.
        /// </summary>
        [DataMember]
        internal PubblicazioneAttualeCO RemovedPubblicazioneAttualeCO { [System.Diagnostics.DebuggerNonUserCode] get; [System.Diagnostics.DebuggerNonUserCode] set; }

        /// <summary>
        /// There are no comments for PubblicazioneAttualeCO  = PubblicazioneAttualeCO.PubblicazioneAttualeCO in the schema.
        /// </summary>
        [InternalSingleRelation]
        [DataMember]
        [System.Diagnostics.DebuggerNonUserCode]
        public PubblicazioneAttualeCO PubblicazioneAttualeCO
        {
            get
            {
                return this._pubblicazioneAttualeCO;
            }
            internal set
            {
                if (!object.Equals(value, this._pubblicazioneAttualeCO))
                {
                    // Runs before any event or state change, so if it throws, the entity is left
                    // as it was.
                    ValidateInternalRelationCondition<PubblicazioneAttualeCO>("PubblicazioneAttualeCO", "RemovedPubblicazioneAttualeCO", value);
                    this.OnPropertyChanging("PubblicazioneAttualeCO");
                    // Only clearing records the old publication as removed; replacing one
                    // publication with another does not. The equality guard means null over null
                    // never reaches here.
                    if (value == null)
                    {
                        this.RemovedPubblicazioneAttualeCO = this._pubblicazioneAttualeCO;
                    }

                    else
                    {
                        ((IEntity)value).ParentEntity = this;
                    }

                    // The field must be set before the Guid copy below, which reads through the
                    // property.
                    this._pubblicazioneAttualeCO = value;
                    if (value != null)
                    {
                        // The entity takes the publication's Guid, so the two stay in step. The
                        // unboxing cast throws if that property value is null or is not a Guid.
                        this.Guid = (Guid)((BaseEntity)this.PubblicazioneAttualeCO).GetPropertyValue("Guid");
                    }

                    // Raised before PropertyChanged, when the field and the Guid are already
                    // updated.
                    if (this.OnPubblicazioneAttualePropertyChanged != null) this.OnPubblicazioneAttualePropertyChanged(this, new PubblicazioneEventArgs(value));
                    this.OnPropertyChanged("PubblicazioneAttualeCO");
                }
            }
        }

        #endregion
        /// <summary>
        /// Occurs when the current publication changes
        /// </summary>
        public event EventHandler<PubblicazioneEventArgs> OnPubblicazioneAttualePropertyChanged;
        #region IWithPubblicazioneAttuale
        string IWithPubblicazioneAttuale.EntityName
        {
            [System.Diagnostics.DebuggerNonUserCode]
            get
            {
                // Must match Informations.EntityName.
                return "AnagraficaLottoMG";
            }
        }

        IPubblicazioneAttualeContract IWithPubblicazioneAttuale.PubblicazioneAttuale
        {
            [System.Diagnostics.DebuggerNonUserCode]
            get
            {
                return this.PubblicazioneAttualeCO;
            }
        }
        
        Guid IWithPubblicazioneAttuale.Guid
        {
            [System.Diagnostics.DebuggerNonUserCode]
            get
            {
                return this.Guid;
            }
        }
        
        int IWithPubblicazioneAttuale.EntityCode
        {
            [System.Diagnostics.DebuggerNonUserCode]
            get
            {
                // PreGet_EntityCode overwrites this; the 0 stays only if that method leaves it
                // alone.
                int entityCode = 0;
                this.PreGet_EntityCode(ref entityCode);
                return entityCode;
            }
        }
        
        object[] IWithPubblicazioneAttuale.AdditionalParams
        {
            [System.Diagnostics.DebuggerNonUserCode]
            get
            {
                // Callers receive null, not an empty array.
                return null;
            }
        }
        #endregion //IWithPubblicazioneAttuale
        /// <summary>
        /// Creates a new entity <see cref="SolraDex.Alyante.CO_Extendibility.PubblicazioneAttualeCO"/>
        /// </summary>
        [System.Diagnostics.DebuggerNonUserCode]
        public PubblicazioneAttualeCO CreateNewEntityPubblicazioneAttualeCO()
        {
            // The new entity is not attached. It has to be assigned to PubblicazioneAttualeCO to
            // get its parent and to pass its Guid to this entity.
            PubblicazioneAttualeCO newEntity = new PubblicazioneAttualeCO();
            ((IEntity)newEntity).InitializeWithDefaults();
            return newEntity;
        }

        [System.Diagnostics.DebuggerNonUserCode]
        protected override IEnumerable<IEntity> GetRemovableEntities()
        {
            // Yields at most one entity.
            if (this.RemovedPubblicazioneAttualeCO != null)
            {
                yield return this.RemovedPubblicazioneAttualeCO;
            }
        }

        /// <summary>
        /// Determines whether the specified <see cref="System.Object"/> is equal to this instance for all properties excluding navigation properties.
        /// </summary>
        /// <param name="obj">The object to compare with the current instance.</param>
        /// <returns>Returns true if the specified <see cref="System.Object"/> is equal to this instance; otherwise false.</returns>
        [System.Diagnostics.DebuggerNonUserCode]
        public override bool Equals(object obj)
        {
            // Only the four key fields are compared below, so Datacre, Datascad, Desclotto, Note,
            // Guid, Lib1 and IdmediaCg99 may differ between equal instances. The cast that follows
            // relies on base.Equals returning false for anything that is not an AnagraficaLottoMG.
            if (!base.Equals(obj))
            {
                return false;
            }

            AnagraficaLottoMG other = (AnagraficaLottoMG)obj;
            if (!object.Equals(this.CodArtMg66, other.CodArtMg66)) return false;
            if (!object.Equals(this.CodLotto, other.CodLotto)) return false;
            if (!object.Equals(this.DittaCg18, other.DittaCg18)) return false;
            if (!object.Equals(this.OpzioneMg5e, other.OpzioneMg5e)) return false;
            // The base hook runs only after all key fields match; the extension hook runs last.
            if (!base.CustomEqualityEvaluationForAddedItems(other)) return false;
            ICanExtendEntityEquals<AnagraficaLottoMG> thisWithEquals = this as ICanExtendEntityEquals<AnagraficaLottoMG>;
            // Without the extension interface, key equality alone decides.
            if (thisWithEquals == null) return true;
            return thisWithEquals.ExtendEquals(other);
        }

        /// <summary>
        /// Serves a hash function for a particular type
        /// </summary>	
        /// <returns>Hash code</returns>
        [System.Diagnostics.DebuggerNonUserCode]
        public override int GetHashCode()
        {
            // Uses the same four fields as Equals, so equal instances hash alike. The fields are
            // mutable, so changing a key field while the entity sits in a hash set or dictionary
            // strands it there. With XOR, equal strings in CodArtMg66 and CodLotto cancel out: "A"
            // and "A" together contribute 0.
            int hashCode = 	
                (CodArtMg66 != null ? CodArtMg66.GetHashCode() : 0) ^ 
                (CodLotto != null ? CodLotto.GetHashCode() : 0) ^ 
                (DittaCg18.GetHashCode()) ^ 
                (OpzioneMg5e != null ? OpzioneMg5e.GetHashCode() : 0);
            ICanExtendEntityEquals<AnagraficaLottoMG> thisWithEquals = this as ICanExtendEntityEquals<AnagraficaLottoMG>;
            if (thisWithEquals == null)
            {
                return hashCode;
            }

            // ExtendGetHashCode must agree with ExtendEquals, or equal instances can hash apart.
            return hashCode ^ thisWithEquals.ExtendGetHashCode(); 
        }

        /// <summary>
        /// Check if obj is equal to current
        /// </summary>
        /// <param name="obj">the object to compare</param>
        /// <param name="other">the other object to compare</param>
        /// <returns>true if object is equal to current</returns>
        [System.Diagnostics.DebuggerNonUserCode]
        public static bool operator == (AnagraficaLottoMG obj, AnagraficaLottoMG other)
        {
            // A null left operand is handled here; a null right operand is passed on to Equals.
            return object.ReferenceEquals(obj, null) ? object.ReferenceEquals(other, null) : obj.Equals(other);
        }

        /// <summary>
        /// Check if obj is different from current
        /// </summary>
        /// <param name="obj">the object to compare</param>
        /// <param name="other">the other object to compare</param>
        /// <returns>true if object is different from current</returns>
        [System.Diagnostics.DebuggerNonUserCode]
        public static bool operator != (AnagraficaLottoMG obj, AnagraficaLottoMG other)
        {
            return !(obj == other);
        }

        /// <summary>
        ///  This method is used to construct a key that identifies the current entity in the persistence layer 
        /// </summary>
        /// <returns>A key that identifies the current entity in the persistence layer</returns>
        [System.Diagnostics.DebuggerNonUserCode]
        public override IEntityKey CreateKey()
        {
            // Creates a key bound to no entity, whose values live in its own fields.
            return new AnagraficaLottoMGKey();
        }

        /// <summary>
        /// This method is used to construct a key that identifies the current entity in the persistence layer
        /// </summary>
        /// <param name="currentEntity">Current entity.</param>
        /// <returns>A key that identifies the current entity in the persistence layer</returns>
        [System.Diagnostics.DebuggerNonUserCode]
        public override IEntityKey CreateKey(IEntity currentEntity)
        {
            // The key reads and writes through to the given entity.
            return new AnagraficaLottoMGKey((AnagraficaLottoMG)currentEntity);
        }
    /// <summary>
    /// There are no comments for Key in the schema.
    /// </summary>
    [DataContract(IsReference=true)]
    public class AnagraficaLottoMGKey : BaseKey
    {
        /// <summary>
        /// Used only while the key has no EntityOwner.
        /// </summary>
        private string _codArtMg66;
        private string _codLotto;
        private decimal _dittaCg18;
        private string _opzioneMg5e;

        /// <summary>
        /// Initializes a new instance of the <see cref="AnagraficaLottoMGKey"/> class.
        /// </summary>
        public AnagraficaLottoMGKey()
            : base()
        {
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="AnagraficaLottoMGKey"/> class.
        /// </summary>
        /// <param name="currentEntity">Current entity</param>
        public AnagraficaLottoMGKey(AnagraficaLottoMG currentEntity)
            : base(currentEntity)
        {
        }

        /// <summary>
        /// There are no comments for CodArtMg66 in the schema.
        /// </summary>
        [DataMember]
        [System.Diagnostics.DebuggerNonUserCode]
        public string CodArtMg66
        {
            get
            {
                // With an owner, the entity's value wins and the field is ignored. Values set
                // directly on the entity are never copied back here, so once the owner is gone the
                // key shows its own last values.
                if (this.EntityOwner != null)
                {
                    return ((AnagraficaLottoMG)this.EntityOwner).CodArtMg66;
                }

                return this._codArtMg66;
            }

            set
            {
                // Stored locally first, so the key keeps the value if it later loses its owner.
                this._codArtMg66 = value;
                // Writes through to the entity, which raises its change events.
                if (this.EntityOwner != null)
                {
                    ((AnagraficaLottoMG)this.EntityOwner).CodArtMg66 = value;
                }
            }
        }

        /// <summary>
        /// There are no comments for CodLotto in the schema.
        /// </summary>
        [DataMember]
        [System.Diagnostics.DebuggerNonUserCode]
        public string CodLotto
        {
            get
            {
                if (this.EntityOwner != null)
                {
                    return ((AnagraficaLottoMG)this.EntityOwner).CodLotto;
                }

                return this._codLotto;
            }

            set
            {
                this._codLotto = value;
                if (this.EntityOwner != null)
                {
                    ((AnagraficaLottoMG)this.EntityOwner).CodLotto = value;
                }
            }
        }

        /// <summary>
        /// There are no comments for DittaCg18 in the schema.
        /// </summary>
        [DataMember]
        [System.Diagnostics.DebuggerNonUserCode]
        public decimal DittaCg18
        {
            get
            {
                if (this.EntityOwner != null)
                {
                    return ((AnagraficaLottoMG)this.EntityOwner).DittaCg18;
                }

                return this._dittaCg18;
            }

            set
            {
                this._dittaCg18 = value;
                if (this.EntityOwner != null)
                {
                    ((AnagraficaLottoMG)this.EntityOwner).DittaCg18 = value;
                }
            }
        }

        /// <summary>
        /// There are no comments for OpzioneMg5e in the schema.
        /// </summary>
        [DataMember]
        [System.Diagnostics.DebuggerNonUserCode]
        public string OpzioneMg5e
        {
            get
            {
                if (this.EntityOwner != null)
                {
                    return ((AnagraficaLottoMG)this.EntityOwner).OpzioneMg5e;
                }

                return this._opzioneMg5e;
            }

            set
            {
                this._opzioneMg5e = value;
                if (this.EntityOwner != null)
                {
                    ((AnagraficaLottoMG)this.EntityOwner).OpzioneMg5e = value;
                }
            }
        }

        }
        #region Database Informations
        /// <summary>
        /// Columns and table informations
        /// </summary>
        public static class DatabaseInformations
        {
            /// <summary>
            /// Every column carries the table's MG4G_ prefix. The navigation property has no column
            /// here.
            /// </summary>
            public const string TableName = "MG4G_ANAGRLOTTI";
            public const string CodArtMg66 = "MG4G_CODART_MG66";
            public const string CodLotto = "MG4G_CODLOTTO";
            public const string Datacre = "MG4G_DATACRE";
            public const string Datascad = "MG4G_DATASCAD";
            public const string Desclotto = "MG4G_DESCLOTTO";
            public const string DittaCg18 = "MG4G_DITTA_CG18";
            public const string Guid = "MG4G_GUID";
            public const string IdmediaCg99 = "MG4G_IDMEDIA_CG99";
            public const string Lib1 = "MG4G_LIB1";
            public const string Note = "MG4G_NOTE";
            public const string OpzioneMg5e = "MG4G_OPZIONE_MG5E";
        }
        #endregion
    }
}
