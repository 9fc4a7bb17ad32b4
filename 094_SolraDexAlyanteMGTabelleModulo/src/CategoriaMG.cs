/*
 * Models a category record that hangs under a MacroCategoriaMG parent, owns a collection of
 * language descriptions and one of sub-categories, and is identified by four values: Categ,
 * DittaCg18, MacrocatMg10 and TipocfMg10. While a parent is attached, the getters read three of
 * those values live from the parent, and the Parent setter also copies them into local fields. The
 * nested CategoriaMGKey holds the same four values and forwards reads and writes to its owning
 * entity when it has one. Writing Descrcat also updates the description collection, and Equals and
 * GetHashCode are built from the four key values.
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
    [System.ComponentModel.DataAnnotations.MetadataType(typeof(CategoriaMG_Validations))]
    [DataContract(IsReference = true)]
    public class CategoriaMG : BaseEntity, IEntityWithTypedKey<CategoriaMG.CategoriaMGKey>
    {
        /// <summary>
        /// A static constructor runs once, before the first instance is created or any static
        /// member is used, so the provider is registered for every CategoriaMG instance.
        /// </summary>
        static CategoriaMG()
        {
            // With this, we apply to this class the same machinery of validation defined in partial CategoriaMG_Validations class.
            System.ComponentModel.TypeDescriptor.AddProviderTransparent(new System.ComponentModel.DataAnnotations.AssociatedMetadataTypeTypeDescriptionProvider(typeof(CategoriaMG), typeof(CategoriaMG_Validations)), typeof(CategoriaMG));
        }

        /// <summary>
        /// The id is written straight into the field, so no change notification fires during
        /// construction. It is set before any Descrcat write can reach PostSet_Descrcat, which
        /// passes it to the description helper.
        /// </summary>
        public CategoriaMG()
        {
            _idEntityWithDescriptions = 1014;
            // Going through the internal setters finds both fields null, so each new set is
            // registered with AddChildrenCollection. There is no earlier collection to remove.
            this.DescrizioniLingua = new DescrizioneLinguaMGSet(this);
            this.SottoCategorie = new SottoCategoriaMGSet(this);
        }

        
        #region Fields

        private string _categ;
        private string _descrcat;
        private decimal _dittaCg18;
        private System.Nullable<int> _idEntityWithDescriptions;
        private System.Nullable<decimal> _idmediaCg99;
        private int _idprov;
        private string _macrocatMg10;
        private decimal _tipocfMg10;
        private DescrizioneLinguaMGSet _descrizioniLingua;
        private SottoCategoriaMGSet _sottoCategorie;
        #endregion

        #region EventHandlers
        /// <summary>
        /// Runs after the new text is stored and before OnPropertyChanged. It hands the helper the
        /// Idprov and IdEntityWithDescriptions values as they are at this moment. A later change to
        /// Idprov is not sent to the helper by this class.
        /// </summary>
        private void PostSet_Descrcat(string value)
        {
            DescrizioniLinguaMGHelper.InsertOrUpdateDescription(this.DescrizioniLingua, value, this.Idprov, this.IdEntityWithDescriptions, true);
        }
        #endregion
                      
        #region Properties
        
        #region Persistent properties

        /// <summary>
        /// Categ is one of the four key values and the only one the entity always stores itself.
        /// Its setter does not write to CurrentKey, because the key reads Categ back from its
        /// owner.
        /// </summary>
        [SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute]
        [global::SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(3)]
        [DataMember]
        public string Categ
        {
            get
            {
                return this._categ;
            }
            set
            {
                if (!object.Equals(value, this._categ))
                {
            OnPropertyChanging("Categ");
                    this._categ = value;
                    this.OnPropertyChanged("Categ");
                }
            }
        }

        [global::SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(30)]
        [DataMember]
        public string Descrcat
        {
            get
            {
                return this._descrcat;
            }
            set
            {

                if (!object.Equals(value, this._descrcat))
                {
                    OnPropertyChanging("Descrcat");
                    this._descrcat = value;
                    // The description helper is called only when the value really changes. Writing
                    // the same text again leaves DescrizioniLingua untouched.
                    this.PostSet_Descrcat(value);
                    OnPropertyChanged("Descrcat");
                }
            }
        }

        /// <summary>
        /// This key value is inherited from the parent. It is internal and read-only to callers
        /// outside the class, and only the Parent setter or the key object assigns it.
        /// </summary>
        [SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute]
        [SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(5, 0)]
        [DataMember]
        internal decimal DittaCg18
        {
            get
            {
                // While attached, the value comes live from the parent through GetPropertyValue
                // under the name "DittaCg18". The local field is used only when there is no
                // parent.
                if (this.Parent != null)
                {
                    return (decimal)this.Parent.GetPropertyValue("DittaCg18");
                }
                else
                {
                    return this._dittaCg18;
                }
            }
            private set
            {
                // Only an unparented entity raises notifications and pushes the value into
                // CurrentKey. Trace of key.DittaCg18 = 5 on an unparented entity: the key stores 5
                // and calls this setter. 5 differs from the field, so the field becomes 5 and
                // CurrentKey.DittaCg18 = 5 runs again. That call comes back here with a value that
                // now equals the field, takes the else branch, and the recursion stops.
                if (!object.Equals(value, this._dittaCg18) && this.Parent == null)
                {
            OnPropertyChanging("DittaCg18");
                    this._dittaCg18 = value;
                    this.CurrentKey.DittaCg18 = value;
                    this.OnPropertyChanged("DittaCg18");
                }
                else
                {
                    // Reached when the entity has a parent or the value is unchanged. The value is
                    // stored silently, so the parent's value is kept as a fallback for when Parent
                    // is cleared.
                    this._dittaCg18 = value;
                }
            }
        }

        /// <summary>
        /// The setter is private and never called here. The value comes only from the field
        /// assignment in the constructor, or from deserialization through DataMember.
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

        [global::SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(12, 0)]
        [DataMember]
        public System.Nullable<decimal> IdmediaCg99
        {
            get
            {
                return this._idmediaCg99;
            }
            set
            {
                if (!object.Equals(value, this._idmediaCg99))
                {
            OnPropertyChanging("IdmediaCg99");
                    this._idmediaCg99 = value;
                    this.OnPropertyChanged("IdmediaCg99");
                }
            }
        }

        [global::SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(10, 0)]
        [SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute]
        [DataMember]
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
        /// Same pattern as DittaCg18, but the parent is read under the name "Macrocat", not the
        /// property's own name.
        /// </summary>
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(3)]        
        [SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute]
        [DataMember]
        internal string MacrocatMg10
        {
            get
            {
                if (this.Parent != null)
                {
                    return (string)this.Parent.GetPropertyValue("Macrocat");
                }
                else
                {
                    return this._macrocatMg10;
                }
            }
            private set
            {
                if (!object.Equals(value, this._macrocatMg10) && this.Parent == null)
                {
            OnPropertyChanging("MacrocatMg10");
                    this._macrocatMg10 = value;
                    this.CurrentKey.MacrocatMg10 = value;
                    this.OnPropertyChanged("MacrocatMg10");
                }
                else
                {
                    this._macrocatMg10 = value;
                }
            }
        }

        /// <summary>
        /// Same pattern again, read from the parent under the name "Tipocf". The cast unboxes, so
        /// the parent must return a boxed decimal.
        /// </summary>
        [SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute]
        [global::SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(1, 0)]
        [DataMember]
        internal decimal TipocfMg10
        {
            get
            {
                if (this.Parent != null)
                {
                    return (decimal)this.Parent.GetPropertyValue("Tipocf");
                }
                else
                {
                    return this._tipocfMg10;
                }
            }
            private set
            {
                if (!object.Equals(value, this._tipocfMg10) && this.Parent == null)
                {
            OnPropertyChanging("TipocfMg10");
                    this._tipocfMg10 = value;
                    this.CurrentKey.TipocfMg10 = value;
                    this.OnPropertyChanged("TipocfMg10");
                }
                else
                {
                    this._tipocfMg10 = value;
                }
            }
        }



        /// <summary>
        /// Hides the base CurrentKey with a typed view. The cast expects the key object to be the
        /// CategoriaMGKey type that CreateKey builds.
        /// </summary>
        public new CategoriaMG.CategoriaMGKey CurrentKey
        {
            get
            {
                return (CategoriaMG.CategoriaMGKey)((IEntityWithKey)this).CurrentKey;
            }
        }

        [DataMember]
        [InternalMultipleRelation]
        public DescrizioneLinguaMGSet DescrizioniLingua
        {
            get
            {
                // Rebuilds the set if the field is null. This covers instances made without
                // running the constructor, as the data-contract serializer does.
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
                    // The old set is detached before the new one is attached, so the entity never
                    // keeps both registered as children.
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

        /// <summary>
        /// Lazily created and registered exactly like DescrizioniLingua.
        /// </summary>
        [DataMember]
        [InternalMultipleRelation]
        public SottoCategoriaMGSet SottoCategorie
        {
            get
            {
                if (this._sottoCategorie == null)
                {
            this._sottoCategorie = new SottoCategoriaMGSet(this);
                    this.AddChildrenCollection(this._sottoCategorie);
                }
                return this._sottoCategorie;
            }
            internal set
            {
                if (!object.Equals(value, this._sottoCategorie))
                {
            OnPropertyChanging("SottoCategorie");
                    if (this._sottoCategorie != null)
                    {
                        this.RemoveChildrenCollection(this._sottoCategorie);
                    }
                    this._sottoCategorie = value;
                    this.AddChildrenCollection(this._sottoCategorie);
                    OnPropertyChanged("SottoCategorie");
                }
            }
        }
        
        #endregion
        
        #region Foreign properties

        /// <summary>
        /// The parent is stored as the generic ParentEntity. A parent of any other type reads back
        /// here as null.
        /// </summary>
        [DataMember]
        public MacroCategoriaMG Parent
        {
            get
            {
                return ((IEntity)this).ParentEntity as MacroCategoriaMG;
            }
            internal set
            {
                if (!object.Equals(value, ((IEntity)this).ParentEntity))
                {
            OnPropertyChanging("Parent");
                    ((IEntity)this).ParentEntity = value;
                    // ParentEntity is assigned first, so Parent is non-null when the three private
                    // setters run. Each of them therefore takes its silent else branch and only
                    // caches the parent's value. Setting Parent to null copies nothing, and the
                    // getters fall back to the last cached values.
                    if (value != null)
                    {
                        this.DittaCg18 = (decimal)this.Parent.GetPropertyValue("DittaCg18");
                        this.MacrocatMg10 = (string)this.Parent.GetPropertyValue("Macrocat");
                        this.TipocfMg10 = (decimal)this.Parent.GetPropertyValue("Tipocf");
                    }
                    OnPropertyChanged("Parent");
                }
            }
        }
        
        #endregion
        #endregion
        
        #region Methods
        
        #region Object's Methods (hashcode/equals/tostring)

        /// <summary>
        /// Compares the key values only after base.Equals has accepted obj, and stops at the first
        /// mismatch.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (!base.Equals(obj))
                return false;
            else
            {
                CategoriaMG other = (CategoriaMG)obj;
        
                if (!object.Equals(this.Categ, other.Categ))
                return false;
                if (!object.Equals(this.DittaCg18, other.DittaCg18))
                return false;
                if (!object.Equals(this.MacrocatMg10, other.MacrocatMg10))
                return false;
                if (!object.Equals(this.TipocfMg10, other.TipocfMg10))
                return false;
                // Even with equal key values, the base may still reject the pair through its own
                // check for added items.
                if (!base.CustomEqualityEvaluationForAddedItems(other))
                    return false;
                // If the class also implements ICanExtendEntityEquals, its ExtendEquals gives the
                // final verdict.
                var equalableByAspect = this as ICanExtendEntityEquals<CategoriaMG>;
                if (equalableByAspect == null)
                    return true;
                return equalableByAspect.ExtendEquals(other);
            }
        }

        /// <summary>
        /// XORs the hash codes of the same four key values Equals compares, with 0 used for null
        /// strings, so entities that compare equal on them hash alike. The ExtendGetHashCode value
        /// is added only when the extension interface is present, matching Equals.
        /// </summary>
        public override int GetHashCode()
        {
            int result = (this.Categ == null ? 0 : this.Categ.GetHashCode()) ^
                         this.DittaCg18.GetHashCode() ^
                         (this.MacrocatMg10 == null ? 0 : this.MacrocatMg10.GetHashCode()) ^
                         this.TipocfMg10.GetHashCode();
            var equalableByAspect = this as ICanExtendEntityEquals<CategoriaMG>;
            if (equalableByAspect == null)
                return result;
            return result ^ equalableByAspect.ExtendGetHashCode();
        }

        public static bool operator ==(CategoriaMG obj, CategoriaMG other)
        {
            // The casts to object stop this operator from calling itself. Two nulls are equal, one
            // null is unequal, and any other pair is decided by Equals.
            return (object)obj == null ? (object)other == null : obj.Equals(other);
        }
        
        public static bool operator !=(CategoriaMG obj, CategoriaMG other)
        {
            return !(obj == other);
        }

        #endregion

        #region Loading and Saving methods

        /// <summary>
        /// Builds an empty key with no owning entity, so it uses only its own fields.
        /// </summary>
        public override IEntityKey CreateKey()
        {
            return new CategoriaMG.CategoriaMGKey();
        }
        
        /// <summary>
        /// Builds a key bound to currentEntity. The cast throws unless the entity is a CategoriaMG.
        /// </summary>
        public override IEntityKey CreateKey(IEntity currentEntity)
        {
            return new CategoriaMG.CategoriaMGKey((CategoriaMG)currentEntity);
        }
        
        #endregion

        #endregion

        #region Key

        /// <summary>
        /// Carries the four key values. While EntityOwner is set, each getter reads the owner's
        /// property and each setter writes both its own field and the owner. The owner's private
        /// setters are reachable because this class is nested.
        /// </summary>
        [DataContract(IsReference = true)]
        public class CategoriaMGKey : BaseKey
        {
            
            
            #region Constructors

            
            public CategoriaMGKey() : base()
            {
            }
            

            public CategoriaMGKey(CategoriaMG currentEntity) : base(currentEntity)
            {
            }

            #endregion
            
            #region fields

            private string _categ;
            private decimal _dittaCg18;
            private string _macrocatMg10;
            private decimal _tipocfMg10;
            #endregion

            #region Properties

            [DataMember]
            public string Categ
            {
                get
                {
                    if (this.EntityOwner != null)
                    {
                        return ((CategoriaMG)EntityOwner).Categ;
                    }
                    return _categ;
                }
                // The owner's Categ setter does not write back to the key, so this runs in one
                // pass with no round trip.
                set
                {
                    _categ = value;
                    if (this.EntityOwner != null)
                    {
                        ((CategoriaMG)EntityOwner).Categ = value;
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
                        return ((CategoriaMG)EntityOwner).DittaCg18;
                    }
                    return _dittaCg18;
                }
                // The write reaches the owner's private setter, which can call back into this
                // setter once when the owner has no parent (see the DittaCg18 setter).
                // MacrocatMg10 and TipocfMg10 below behave the same way.
                set
                {
                    _dittaCg18 = value;
                    if (this.EntityOwner != null)
                    {
                        ((CategoriaMG)EntityOwner).DittaCg18 = value;
                    }
                }
            }

            [DataMember]
            public string MacrocatMg10
            {
                get
                {
                    if (this.EntityOwner != null)
                    {
                        return ((CategoriaMG)EntityOwner).MacrocatMg10;
                    }
                    return _macrocatMg10;
                }
                set
                {
                    _macrocatMg10 = value;
                    if (this.EntityOwner != null)
                    {
                        ((CategoriaMG)EntityOwner).MacrocatMg10 = value;
                    }
                }
            }

            [DataMember]
            public decimal TipocfMg10
            {
                get
                {
                    if (this.EntityOwner != null)
                    {
                        return ((CategoriaMG)EntityOwner).TipocfMg10;
                    }
                    return _tipocfMg10;
                }
                set
                {
                    _tipocfMg10 = value;
                    if (this.EntityOwner != null)
                    {
                        ((CategoriaMG)EntityOwner).TipocfMg10 = value;
                    }
                }
            }
            #endregion
        }
        #endregion

        #region Database and EntitySet Informations
        /// <summary>
        /// Maps properties to columns of the MG11_CATEG table. IdEntityWithDescriptions and the two
        /// collections have no column here.
        /// </summary>
        public static class DatabaseInformations
        {
            public const string TableName = "MG11_CATEG";
        
            public const string Categ = "MG11_CATEG";
            public const string Descrcat = "MG11_DESCRCAT";
            public const string DittaCg18 = "MG11_DITTA_CG18";
            
            public const string IdmediaCg99 = "MG11_IDMEDIA_CG99";
            public const string Idprov = "MG11_IDPROV";
            public const string MacrocatMg10 = "MG11_MACROCAT_MG10";
            public const string TipocfMg10 = "MG11_TIPOCF_MG10";
        
        }

        /// <summary>
        /// Entity, set and property names as strings. They match the names passed to
        /// OnPropertyChanging and OnPropertyChanged.
        /// </summary>
        public static class Informations
        {
            public const string EntityName = "CategoriaMG";
            public const string EntitySetName = "CategoriaMGSet";
        
            public const string Categ = "Categ";
            public const string Descrcat = "Descrcat";
            public const string DittaCg18 = "DittaCg18";
            public const string IdEntityWithDescriptions = "IdEntityWithDescriptions";
            public const string IdmediaCg99 = "IdmediaCg99";
            public const string Idprov = "Idprov";
            public const string MacrocatMg10 = "MacrocatMg10";
            public const string TipocfMg10 = "TipocfMg10";
        
            public const string DescrizioniLingua = "DescrizioniLingua";
            public const string SottoCategorie = "SottoCategorie";
        
            public const string Parent = "Parent";
        
            }
        #endregion
    }

}
