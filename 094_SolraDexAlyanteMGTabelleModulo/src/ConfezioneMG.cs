/*
 * Models a package record identified by CodConfez and DittaCg18, with a collection of language
 * descriptions kept in step whenever Descconfez changes. Unlike entities that sit under a parent,
 * every value is stored on the entity itself, and all setters notify only on real changes. The
 * nested ConfezioneMGKey forwards both key values to its owning entity when one is attached and
 * otherwise keeps its own copies. Equals and GetHashCode use the two key values, and two static
 * classes give the MG96_CONFDESC column names and the property names.
 */
using System;
using System.Runtime.Serialization;

using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Services.ServiceModel;

using SolraDex.Alyante.CG_TabelleModulo.Contracts;
using SolraDex.Alyante.CO_TabelleModulo.Contracts;
using SolraDex.Alyante.MG_TabelleModulo.Contracts;



namespace SolraDex.Alyante.MG_TabelleModulo
{
    [DataContract(IsReference = true)]
    [System.ComponentModel.DataAnnotations.MetadataType(typeof(ConfezioneMG_Validations))]
    public class ConfezioneMG : BaseEntity, IEntityWithTypedKey<ConfezioneMG.ConfezioneMGKey>
    {
        /// <summary>
        /// Runs once per type, before first use, so the validation metadata applies to every
        /// ConfezioneMG instance.
        /// </summary>
        static ConfezioneMG()
        {
            // With this, we apply to this class the same machinery of validation defined in partial ConfezioneMG_Validations class.
            System.ComponentModel.TypeDescriptor.AddProviderTransparent(new System.ComponentModel.DataAnnotations.AssociatedMetadataTypeTypeDescriptionProvider(typeof(ConfezioneMG), typeof(ConfezioneMG_Validations)), typeof(ConfezioneMG));
        }

        /// <summary>
        /// The description id is stored in the field before any Descconfez write, so
        /// PostSet_Descconfez always has a value to pass. Writing the field directly avoids change
        /// notifications during construction.
        /// </summary>
        public ConfezioneMG()
        {
            _idEntityWithDescriptions = 1006;
            // The internal setter finds the field null, so it only attaches the new set with
            // AddChildrenCollection.
            this.DescrizioniLingua = new DescrizioneLinguaMGSet(this);
        }

        
        #region Fields

        private string _codConfez;
        private string _descconfez;
        private decimal _dittaCg18;
        private decimal _flgStetic;
        private System.Nullable<int> _idEntityWithDescriptions;
        private string _idmedia;
        private int _idprov;
        private DescrizioneLinguaMGSet _descrizioniLingua;
        #endregion

        #region EventHandlers
        /// <summary>
        /// Called after _descconfez is updated and before OnPropertyChanged. It sends the current
        /// Idprov and IdEntityWithDescriptions to the helper, so an Idprov set later is not passed
        /// along by this class.
        /// </summary>
        private void PostSet_Descconfez(string value)
        {
            DescrizioniLinguaMGHelper.InsertOrUpdateDescription(this.DescrizioniLingua, value, this.Idprov, this.IdEntityWithDescriptions, true);
        }
        #endregion
                      
        #region Properties
        
        #region Persistent properties

        /// <summary>
        /// First of the two key values. Mandatory, with at most 12 characters. The setter does not
        /// touch CurrentKey, because the key reads this property from its owner.
        /// </summary>
        [SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute]
        [global::SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(12)]
        [DataMember]
        public string CodConfez
        {
            get
            {
                return this._codConfez;
            }
            set
            {
                if (!object.Equals(value, this._codConfez))
                {
            OnPropertyChanging("CodConfez");
                    this._codConfez = value;
                    this.OnPropertyChanged("CodConfez");
                }
            }
        }

        [DataMember]
        [global::SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(30)]
        public string Descconfez
        {
            get
            {
                return this._descconfez;
            }
            set
            {

                if (!object.Equals(value, this._descconfez))
                {
                    OnPropertyChanging("Descconfez");
                    this._descconfez = value;
                    // The helper runs only when the text changes. Assigning the same value leaves
                    // the description collection as it is.
                    this.PostSet_Descconfez(value);
                    OnPropertyChanged("Descconfez");
                }
            }
        }

        /// <summary>
        /// Second key value. Public, stored locally, and never taken from a parent, unlike the
        /// same-named property on entities that have one.
        /// </summary>
        [DataMember]
        [SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute]
        [global::SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(5, 0)]
        public decimal DittaCg18
        {
            get
            {
                return this._dittaCg18;
            }
            set
            {
                if (!object.Equals(value, this._dittaCg18))
                {
            OnPropertyChanging("DittaCg18");
                    this._dittaCg18 = value;
                    this.OnPropertyChanged("DittaCg18");
                }
            }
        }

        [DataMember]
        [SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute]
        [global::SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(1, 0)]
        public decimal FlgStetic
        {
            get
            {
                return this._flgStetic;
            }
            set
            {
                if (!object.Equals(value, this._flgStetic))
                {
            OnPropertyChanging("FlgStetic");
                    this._flgStetic = value;
                    this.OnPropertyChanged("FlgStetic");
                }
            }
        }

        /// <summary>
        /// The private setter is never called here. The value comes from the constructor's field
        /// write or from deserialization.
        /// </summary>
        [DataMember]
        public System.Nullable<int> IdEntityWithDescriptions
        {
            get
            {
                return this._idEntityWithDescriptions;
            }
            private set
            {
                if (!object.Equals(value, this._idEntityWithDescriptions))
                {
                    OnPropertyChanging("IdEntityWithDescriptions");
                    this._idEntityWithDescriptions = value;
                    OnPropertyChanged("IdEntityWithDescriptions");
                }
            }
        }

        /// <summary>
        /// A text field with at most 3 characters. It has no link to the description collection.
        /// </summary>
        [DataMember]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(3)]
        public string Idmedia
        {
            get
            {
                return this._idmedia;
            }
            set
            {
                if (!object.Equals(value, this._idmedia))
                {
            OnPropertyChanging("Idmedia");
                    this._idmedia = value;
                    this.OnPropertyChanged("Idmedia");
                }
            }
        }

        [DataMember]
        [global::SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(10, 0)]
        [SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute]
        public int Idprov
        {
            get
            {
                return this._idprov;
            }
            set
            {
                if (!object.Equals(value, this._idprov))
                {
            OnPropertyChanging("Idprov");
                    this._idprov = value;
                    this.OnPropertyChanged("Idprov");
                }
            }
        }



        /// <summary>
        /// Typed view over the base key. The cast expects the ConfezioneMGKey built by CreateKey.
        /// </summary>
        public new ConfezioneMG.ConfezioneMGKey CurrentKey
        {
            get
            {
                return (ConfezioneMG.ConfezioneMGKey)((IEntityWithKey)this).CurrentKey;
            }
        }

        [DataMember]
        [InternalMultipleRelation]
        public DescrizioneLinguaMGSet DescrizioniLingua
        {
            get
            {
                // Recreated on first read if null, which happens when an instance is deserialized
                // without its constructor running.
                if (this._descrizioniLingua == null)
                {
            this._descrizioniLingua = new DescrizioneLinguaMGSet(this);
                    this.AddChildrenCollection(this._descrizioniLingua);
                }
                return this._descrizioniLingua;
            }
            internal set
            {
                if (!object.Equals(value, this._descrizioniLingua))
                {
            OnPropertyChanging("DescrizioniLingua");
                    // Detaches the old set before attaching the replacement, so only one
                    // description set stays registered as a child.
                    if (this._descrizioniLingua != null)
                    {
                        this.RemoveChildrenCollection(this._descrizioniLingua);
                    }
                    this._descrizioniLingua = value;
                    this.AddChildrenCollection(this._descrizioniLingua);
                    OnPropertyChanged("DescrizioniLingua");
                }
            }
        }
        
        #endregion
        #endregion
        
        #region Methods
        
        #region Object's Methods (hashcode/equals/tostring)

        /// <summary>
        /// After base.Equals accepts obj, only CodConfez and DittaCg18 are compared. Descconfez,
        /// FlgStetic, Idmedia and Idprov play no part in equality.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (!base.Equals(obj))
                return false;
            else
            {
                ConfezioneMG other = (ConfezioneMG)obj;
        
                if (!object.Equals(this.CodConfez, other.CodConfez))
                return false;
                if (!object.Equals(this.DittaCg18, other.DittaCg18))
                return false;
                // Equal key values are still rejected if the base's check for added items fails.
                // ExtendEquals then decides when the extension interface is implemented.
                if (!base.CustomEqualityEvaluationForAddedItems(other))
                    return false;
                var equalableByAspect = this as ICanExtendEntityEquals<ConfezioneMG>;
                if (equalableByAspect == null)
                    return true;
                return equalableByAspect.ExtendEquals(other);
            }
        }

        /// <summary>
        /// XOR of the two key hashes, with a null CodConfez counted as 0. This matches the fields
        /// Equals uses, so equal entities hash alike. ExtendGetHashCode is mixed in only alongside
        /// ExtendEquals.
        /// </summary>
        public override int GetHashCode()
        {
            int result = (this.CodConfez == null ? 0 : this.CodConfez.GetHashCode()) ^
                         this.DittaCg18.GetHashCode();
            var equalableByAspect = this as ICanExtendEntityEquals<ConfezioneMG>;
            if (equalableByAspect == null)
                return result;
            return result ^ equalableByAspect.ExtendGetHashCode();
        }

        public static bool operator ==(ConfezioneMG obj, ConfezioneMG other)
        {
            // Casting to object avoids re-entering this operator. Null equals only null, and
            // anything else goes to Equals.
            return (object)obj == null ? (object)other == null : obj.Equals(other);
        }
        
        public static bool operator !=(ConfezioneMG obj, ConfezioneMG other)
        {
            return !(obj == other);
        }

        #endregion

        #region Loading and Saving methods

        /// <summary>
        /// The key made here has no owner and answers from its own fields.
        /// </summary>
        public override IEntityKey CreateKey()
        {
            return new ConfezioneMG.ConfezioneMGKey();
        }
        
        /// <summary>
        /// Binds the key to the entity. The cast throws for anything other than a ConfezioneMG.
        /// </summary>
        public override IEntityKey CreateKey(IEntity currentEntity)
        {
            return new ConfezioneMG.ConfezioneMGKey((ConfezioneMG)currentEntity);
        }
        
        #endregion

        #endregion

        #region Key

        /// <summary>
        /// Holds CodConfez and DittaCg18. When EntityOwner is set, reads come from the owner and
        /// writes go to both the local field and the owner.
        /// </summary>
        [DataContract(IsReference = true)]
        public class ConfezioneMGKey : BaseKey
        {
            
            
            #region Constructors

            
            public ConfezioneMGKey() : base()
            {
            }
            

            public ConfezioneMGKey(ConfezioneMG currentEntity) : base(currentEntity)
            {
            }

            #endregion
            
            #region fields

            private string _codConfez;
            private decimal _dittaCg18;
            #endregion

            #region Properties

            [DataMember]
            public string CodConfez
            {
                get
                {
                    if (this.EntityOwner != null)
                    {
                        return ((ConfezioneMG)EntityOwner).CodConfez;
                    }
                    return _codConfez;
                }
                // The owner's public setter does not write back into the key, so one assignment
                // updates both sides with no recursion. DittaCg18 below behaves the same way.
                set
                {
                    _codConfez = value;
                    if (this.EntityOwner != null)
                    {
                        ((ConfezioneMG)EntityOwner).CodConfez = value;
                    }
                }
            }

            [DataMember]
            public decimal DittaCg18
            {
                get
                {
                    if (this.EntityOwner != null)
                    {
                        return ((ConfezioneMG)EntityOwner).DittaCg18;
                    }
                    return _dittaCg18;
                }
                set
                {
                    _dittaCg18 = value;
                    if (this.EntityOwner != null)
                    {
                        ((ConfezioneMG)EntityOwner).DittaCg18 = value;
                    }
                }
            }
            #endregion
        }
        #endregion

        #region Database and EntitySet Informations
        /// <summary>
        /// Property-to-column names for MG96_CONFDESC. IdEntityWithDescriptions and
        /// DescrizioniLingua have no column here.
        /// </summary>
        public static class DatabaseInformations
        {
            public const string TableName = "MG96_CONFDESC";
        
            public const string CodConfez = "MG96_CODCONFEZ";
            public const string Descconfez = "MG96_DESCCONFEZ";
            public const string DittaCg18 = "MG96_DITTA_CG18";
            public const string FlgStetic = "MG96_FLGSTETIC";
            public const string Idmedia = "MG96_IDMEDIA";
            public const string Idprov = "MG96_IDPROV";
        
        }

        /// <summary>
        /// String names for the entity, its set, its properties and the description relation. They
        /// match those used in the change notifications.
        /// </summary>
        public static class Informations
        {
            public const string EntityName = "ConfezioneMG";
            public const string EntitySetName = "ConfezioneMGSet";
        
            public const string CodConfez = "CodConfez";
            public const string Descconfez = "Descconfez";
            public const string DittaCg18 = "DittaCg18";
            public const string FlgStetic = "FlgStetic";
            public const string IdEntityWithDescriptions = "IdEntityWithDescriptions";
            public const string Idmedia = "Idmedia";
            public const string Idprov = "Idprov";
        
            public const string DescrizioniLingua = "DescrizioniLingua";
        
        }
        #endregion
    }

}
