/*
 * Defines the FamigliaMG domain entity. Its name constants map each persisted property to a column
 * of table MG53_FAMIGLIE, and every setter raises change notifications only when the value
 * actually differs. Setting Descrfam also pushes the new text into the DescrizioniLingua child set
 * through DescrizioniLinguaMGHelper, using the current Idprov and IdEntityWithDescriptions.
 * Identity rests on CodFam plus DittaCg18: Equals, GetHashCode and the nested FamigliaMGKey all
 * use that pair. When the key is bound to an entity, it reads and writes those two values through
 * the entity.
 */
namespace SolraDex.Alyante.MG_TabelleModulo
{
    #region Using Directives
    using System;
    using SolraDex.AlyCE.Shared.DomainModel; 
    using System.ComponentModel;
    using System.ComponentModel.DataAnnotations;
    using System.Runtime.Serialization;
    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.DomainModel.Validations;
    using SolraDex.AlyCE.Shared.Contracts.DataContracts;
    using SolraDex.AlyCE.Shared.Contracts.DomainModel;
    using SolraDex.AlyCE.Shared.DataContracts;
    using SolraDex.AlyCE.MetaData.Attributes;
    using SolraDex.AlyCE.Shared.Contracts;
    using SolraDex.Alyante.MG_TabelleModulo.Contracts;
using SolraDex.Alyante.CG_TabelleModulo.Contracts;

    #endregion

    /// <summary>
    /// Entità di dominio FamigliaMG
    /// </summary>
    [DataContract(IsReference = true)]
    [MetadataType(typeof(FamigliaMG_Validations))]
    public class FamigliaMG : BaseEntity,IEntityWithTypedKey<FamigliaMG.FamigliaMGKey>
    {
        #region Static ctor
        
        /// <summary>
        /// Initializes static members of the <see cref="FamigliaMG"/> class.
        /// </summary>
        static FamigliaMG()
        {
            // Registers FamigliaMG_Validations as a metadata source for FamigliaMG with
            // TypeDescriptor, so TypeDescriptor-based lookups also see the attributes declared on
            // that class. A static constructor runs once per type, so the provider is added only
            // once.
            TypeDescriptor.AddProviderTransparent(
                new AssociatedMetadataTypeTypeDescriptionProvider(typeof (FamigliaMG), typeof (FamigliaMG_Validations)),
                typeof (FamigliaMG));
        }

        #endregion
        
        #region ctor

        /// <summary>
        /// Initializes a new instance of the <see cref="FamigliaMG"/> class.
        /// </summary>
        public FamigliaMG() : base()
        {
            // The number is written to the field rather than the property, so the private setter's
            // change notifications are not raised while the object is being built.
            // PostSet_Descrfam later passes this value to the description helper.
            _idEntityWithDescriptions = 1019;
            // Goes through the internal setter, so the new set is registered with the base entity
            // as a children collection and notifications are raised. Because the field is no
            // longer null, the lazy branch in the getter is skipped for this instance.
            DescrizioniLingua = new DescrizioneLinguaMGSet(this);
        }

        #endregion
        #region Informations

        /// <summary>
        /// Informations about Entity
        /// </summary>
        public static class Informations
        {
            /// <summary>
            /// Each constant equals the name of the matching property of this class, including the
            /// two properties that have no database column.
            /// </summary>
            public const string EntityName = "FamigliaMG";
            public const string EntitySetName = "FamigliaMGSet";
            public const string CodFam = "CodFam";
            public const string Descrfam = "Descrfam";
            public const string DittaCg18 = "DittaCg18";
            public const string IdEntityWithDescriptions = "IdEntityWithDescriptions";
            public const string IdmediaCg99 = "IdmediaCg99";
            public const string Idprov = "Idprov";
            public const string DescrizioniLingua = "DescrizioniLingua";
        }

        #endregion

        #region Database

        /// <summary>
        /// Informations about Database
        /// </summary>
        public static class DatabaseInformations
        {
            /// <summary>
            /// Column names for the persisted scalar properties only. IdEntityWithDescriptions and
            /// DescrizioniLingua have no entry here.
            /// </summary>
            public const string TableName = "MG53_FAMIGLIE";
            public const string CodFam = "MG53_CODFAM";
            public const string Descrfam = "MG53_DESCRFAM";
            public const string DittaCg18 = "MG53_DITTA_CG18";
            public const string IdmediaCg99 = "MG53_IDMEDIA_CG99";
            public const string Idprov = "MG53_IDPROV";
        }

        #endregion

        #region Fields

        private string _codFam;
        private string _descrfam;
        private decimal _dittaCg18;
        /// <summary>
        /// Nullable, although the constructor always starts it at a value.
        /// </summary>
        private System.Nullable<Int32> _idEntityWithDescriptions;
        private System.Nullable<Decimal> _idmediaCg99;
        private Int32 _idprov;
        /// <summary>
        /// Filled in the constructor, and recreated lazily by the DescrizioniLingua getter if it is
        /// null when read.
        /// </summary>
        private DescrizioneLinguaMGSet _descrizioniLingua;
        
        #endregion
        #region Property
      
        /// <summary>
        /// Gets or sets CodiceFamiglia
        /// </summary>
        [DataMember]
        [MaxTextLength(4)]
        [Mandatory]
        public string CodFam
        {
          get
          {
              return _codFam;
          }
          set
          {
              // Object.Equals compares by value and treats two nulls as equal. Assigning the
              // current value again therefore raises no OnPropertyChanging or OnPropertyChanged.
              // Every setter in this class follows the same guard.
              if (!Object.Equals(value, this._codFam))
              {                
                OnPropertyChanging("CodFam");
                _codFam = value;               
                OnPropertyChanged("CodFam");
              }              
          }
        }

        /// <summary>
        /// Gets or sets Descrfam
        /// </summary> 
        [DataMember]
        [MaxTextLength(30)]
        public string Descrfam
        {
          get
          {
              return _descrfam;
          }
          set
          {
              if (!Object.Equals(value, this._descrfam))
              {                
                OnPropertyChanging("Descrfam");
                _descrfam = value;
                // Runs after the field has been stored and before OnPropertyChanged, so the
                // description set is already updated when listeners are notified. It uses the
                // Idprov value at this moment, so changing Idprov afterwards does not affect the
                // call already made.
                PostSet_Descrfam(value);
                OnPropertyChanged("Descrfam");
              }              
          }
        }

        /// <summary>
        /// Gets or sets DittaCg18
        /// </summary>
        [DataMember]
        [WellFormedNumber(5, 0)]
        [Mandatory]
        public decimal DittaCg18
        {
          get
          {
              return _dittaCg18;
          }
          set
          {
              // Boxed decimals compare by numeric value. Setting 1.00m when the field holds 1m
              // therefore counts as no change and raises no notification.
              if (!Object.Equals(value, this._dittaCg18))
              {                
                OnPropertyChanging("DittaCg18");
                _dittaCg18 = value;               
                OnPropertyChanged("DittaCg18");
              }              
          }
        }

        /// <summary>
        /// Gets  IdEntityWithDescriptions
        /// </summary>
        [DataMember]
        public System.Nullable<Int32> IdEntityWithDescriptions
        {
          get
          {
              return _idEntityWithDescriptions;
          }
          // Only code inside this class can reach this setter. The constructor bypasses it by
          // writing the field directly.
          private set
          {
              if (!Object.Equals(value, this._idEntityWithDescriptions))
              {                
                OnPropertyChanging("IdEntityWithDescriptions");
                _idEntityWithDescriptions = value;               
                OnPropertyChanged("IdEntityWithDescriptions");
              }              
          }
        }
        /// <summary>
        /// Gets or sets IdmediaCg99
        /// </summary>
        [DataMember]
        [WellFormedNumber(12, 0)]
        public System.Nullable<Decimal> IdmediaCg99
        {
          get
          {
              return _idmediaCg99;
          }
          set
          {
              // With nullable values, null against null is equal. Null against 0 is a change and
              // raises both notifications.
              if (!Object.Equals(value, this._idmediaCg99))
              {                
                OnPropertyChanging("IdmediaCg99");
                _idmediaCg99 = value;               
                OnPropertyChanged("IdmediaCg99");
              }              
          }
        }

        /// <summary>
        /// Gets or sets Idprov
        /// </summary>
        [DataMember]
        [WellFormedNumber(10, 0)]
        [Mandatory]
        public Int32 Idprov
        {
          get
          {
              return _idprov;
          }
          set
          {
              if (!Object.Equals(value, this._idprov))
              {                
                OnPropertyChanging("Idprov");
                _idprov = value;               
                OnPropertyChanged("Idprov");
              }              
          }
        }

        /// <summary>
        /// current key
        /// </summary>
        public FamigliaMGKey CurrentKey { get { return (FamigliaMGKey)((IEntityWithKey)this).CurrentKey; } }


        /// <summary>
        /// Marked as an internal multiple relation. The getter never returns null, because it
        /// builds and registers a new set whenever the field is empty.
        /// </summary>
        [InternalMultipleRelation]
        [DataMember]
        public DescrizioneLinguaMGSet DescrizioniLingua
        {
            get
            {
                // The constructor normally fills the field, so this branch covers instances read
                // while the field is still null. Registering the new set keeps it tracked by the
                // base entity, just as the setter does.
                if (this._descrizioniLingua == null)
                {
                   this._descrizioniLingua= new DescrizioneLinguaMGSet(this);
                   base.AddChildrenCollection(this._descrizioniLingua);
                }

                return this._descrizioniLingua; 
            }
            internal set
            {
                if (!Object.Equals(value, this._descrizioniLingua))
                {                
                    OnPropertyChanging("DescrizioniLingua");
                    // The previous set is unregistered before it is replaced, so the base entity
                    // does not keep tracking a collection this entity no longer exposes.
                    if (this._descrizioniLingua != null)
                    {
                        base.RemoveChildrenCollection(this._descrizioniLingua);
                    }
                    this._descrizioniLingua= value; 
                    base.AddChildrenCollection(this._descrizioniLingua);
                    OnPropertyChanged("DescrizioniLingua");
                }              
            }
        }


        #endregion

        #region PostSet
        private void PostSet_Descrfam(string value)
        {
            // Reads DescrizioniLingua through the property, so a missing set is created and
            // registered before the helper receives it.
            DescrizioniLinguaMGHelper.InsertOrUpdateDescription(DescrizioniLingua, value, Idprov, IdEntityWithDescriptions, true);
        }
        #endregion
        #region Equals and Hash code
        
        /// <summary>
        /// Determines whether the specified <see cref="FamigliaMG"/> is equal to this instance.
        /// </summary>
        /// <param name="obj">The <see cref="FamigliaMG"/> to compare with the current <see cref="FamigliaMG"/>.</param>
        /// <returns><c>true</c> if the specified <see cref="FamigliaMG"/> is equal to this instance; otherwise, <c>false</c>.</returns>
        public override bool Equals(object obj)
        {
            // The cast on the next line follows only after base.Equals has accepted obj. Equality
            // then requires the two key fields CodFam and DittaCg18 to match.
            if (!base.Equals(obj))
                return false;
            FamigliaMG castedObj = (FamigliaMG)obj;
            if (!Object.Equals(this.CodFam, castedObj.CodFam)||
                !Object.Equals(this.DittaCg18, castedObj.DittaCg18))
                return false;
            // Even when the keys match, the base class can still reject the pair through its own
            // evaluation for added items.
            if (! base.CustomEqualityEvaluationForAddedItems(castedObj)) return false;
			// If the runtime type implements ICanExtendEntityEquals, that implementation adds a
			// further test. Without it, the checks above decide the result.
			ICanExtendEntityEquals<FamigliaMG> thisExtendable = this as ICanExtendEntityEquals<FamigliaMG>;
            if (thisExtendable == null) return true;
            return thisExtendable.ExtendEquals(castedObj);
        }

        /// <summary>
        /// Serves as a hash function for a particular type. 
        /// </summary>
        /// <returns></returns>
        public override int GetHashCode()
        {
            // XOR of the CodFam hash (0 when CodFam is null) and the DittaCg18 hash, the same
            // fields Equals compares. For example, CodFam null and DittaCg18 1 gives 0 ^
            // (1m).GetHashCode(). The hash changes whenever either field is edited.
            int result =  (this.CodFam != null ? this.CodFam.GetHashCode() : 0)^this.DittaCg18.GetHashCode();
            ICanExtendEntityEquals<FamigliaMG> thisExtendable = this as ICanExtendEntityEquals<FamigliaMG>;
            if (thisExtendable == null) return result;
            return result ^ thisExtendable.ExtendGetHashCode();
        }

        /// <summary>
        /// Implements the operator ==.
        /// </summary>
        /// <param name="obj">The obj.</param>
        /// <param name="other">The other.</param>
        /// <returns>
        /// The result of the operator.
        /// </returns>
        public static bool operator ==(FamigliaMG obj, FamigliaMG other)
        {
            // The casts to object make these null checks reference comparisons instead of
            // recursive calls to this operator. Both null gives true, only the left null gives
            // false, and otherwise Equals decides.
            return (object)obj == null ? (object)other == null : obj.Equals(other);
        }

        /// <summary>
        /// Implements the operator !=.
        /// </summary>
        /// <param name="obj">The obj.</param>
        /// <param name="other">The other.</param>
        /// <returns>
        /// The result of the operator.
        /// </returns>
        public static bool operator !=(FamigliaMG obj, FamigliaMG other)
        {
            // Defined as the exact negation of ==, so the two operators can never disagree.
            return !(obj == other);
        }

        #endregion
        #region Key


        /// <summary>
        /// Create a new Empty Key
        /// </summary>
        /// <returns></returns>
        public override IEntityKey CreateKey()
        {
            // A key with no owning entity, whose properties read and write only its private
            // fields.
            return new FamigliaMGKey();
        }

        /// <summary>
        /// Creates a new Key with current values
        /// </summary>        
        /// <returns></returns>
        public override IEntityKey CreateKey(IEntity currentEntity)
        {
            // The entity is passed to BaseKey's constructor. When EntityOwner is set, the key
            // properties below read and write through that entity.
            return new FamigliaMGKey((FamigliaMG)currentEntity);
        }

        /// <summary>
        /// Key for FamigliaMG
        /// </summary>
        [DataContract(IsReference = true)]
        public class FamigliaMGKey : BaseKey
        {
            
            /// <summary>
            /// Used only while the key has no EntityOwner.
            /// </summary>
            private string _codFam;
            private decimal _dittaCg18;
        
            #region ctor
            /// <summary>
            /// Initializes a new instance of the <see cref="FamigliaMGKey"/> class.
            /// </summary>
            public FamigliaMGKey() : base () {}

            /// <summary>
            /// Initializes a new instance of the <see cref="FamigliaMGKey"/> class.
            /// </summary>
            /// <param name="currentEntity">The current entity.</param>
            public FamigliaMGKey(FamigliaMG currentEntity) : base (currentEntity) {}


            #endregion

            /// <summary>
            /// Proprietà CodiceFamiglia del Key di FamigliaMG 
            /// </summary>
            [DataMember]
            public string CodFam
            {
                get
                {
                    // An owned key always returns the entity's current CodFam, so later edits to
                    // the entity show through the key.
                    if (EntityOwner != null)
                    {                                            
                        return ((FamigliaMG)EntityOwner).CodFam;                    
                    }
                    return _codFam;
                }
                set
                {
                    // The value is always kept locally and, when an owner exists, also goes
                    // through the entity's setter, which raises that entity's change
                    // notifications.
                    _codFam = value;
                    if (EntityOwner != null)
                    {
                        ((FamigliaMG)EntityOwner).CodFam = value;
                    }
                }
            }

            /// <summary>
            /// Proprietà DittaCg18 del Key di FamigliaMG 
            /// </summary>
            [DataMember]
            public decimal DittaCg18
            {
                get
                {
                    // Same owner-first rule as CodFam, applied to DittaCg18.
                    if (EntityOwner != null)
                    {                                            
                        return ((FamigliaMG)EntityOwner).DittaCg18;                    
                    }
                    return _dittaCg18;
                }
                set
                {
                    // Same as the CodFam setter: the value is stored locally and forwarded to the
                    // owning entity when there is one.
                    _dittaCg18 = value;
                    if (EntityOwner != null)
                    {
                        ((FamigliaMG)EntityOwner).DittaCg18 = value;
                    }
                }
            }

        }
        #endregion
    }
}
