/*
 * Models a zone row of the MG09_ZONE table as a child of an AreaMG, with a nested key type that
 * mirrors its five identifying fields. AreaMGMg08, DittaCg18, MacroareaMg08 and TipocfMg08 come
 * from the parent: while Parent is set their getters read the parent's values by property name,
 * and assigning Parent copies those values into the backing fields. With no parent attached,
 * setting them raises change notifications and pushes the value into CurrentKey, whose setters
 * write back into the owning entity, so key and entity stay in step. Setting Descrzona also
 * records the text in the DescrizioniLingua child collection. Equality and hashing use the key
 * fields plus an optional extension hook.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;

namespace SolraDex.Alyante.MG_TabelleModulo
{
    /// <summary>
    /// IsReference = true makes the data contract serializer keep object identity, so an instance
    /// reached through several members is written once and shared again on read.
    /// </summary>
    [DataContract(IsReference = true)]
    [MetadataType(typeof(ZonaMG_Validations))]
    public class ZonaMG : BaseEntity, IEntityWithTypedKey<ZonaMG.ZonaMGKey>
    {
         #region Class Definition

        /// <summary>
        /// Key holding the five identifying values. When EntityOwner is non-null, each property
        /// reads from and writes to the owning ZonaMG. Otherwise it uses the private fields at the
        /// bottom.
        /// </summary>
        [DataContract(IsReference = true)]
        public class ZonaMGKey : BaseKey
        {
            #region Constructors
            
            /// <summary>
            /// Unbound form returned by CreateKey(); its values live only in the private fields
            /// until something binds it.
            /// </summary>
            public ZonaMGKey()
            { }
            
            /// <summary>
            /// Bound form used by ZonaMG.CreateKey(IEntity); the entity is handed to the base key.
            /// </summary>
            public ZonaMGKey(ZonaMG currentEntity) : base(currentEntity)
            {
            }
            #endregion

            #region Entity Properties
            
            [DataMember]
            public string AreaMGMg08
            {
                get
                {
                    // The owner's value wins over the local field, so while bound the key always
                    // reports what the entity currently holds.
                    if (EntityOwner != null)
                    {
                        return ((ZonaMG)EntityOwner).AreaMGMg08;
                    }
                    return _areaMGMg08;
                }
                set
                {
                    // The local field is written even when bound, so it keeps the last value if
                    // the owner goes away. The call into the owner's private setter is allowed
                    // because this type is nested inside ZonaMG.
                    _areaMGMg08 = value;
                    if (EntityOwner != null)
                    {
                        ((ZonaMG)EntityOwner).AreaMGMg08 = value;
                    }
                }
            }
            
            [DataMember]
            public string CodiceZona
            {
                get
                {
                    if (EntityOwner != null)
                    {
                        return ((ZonaMG)EntityOwner).CodiceZona;
                    }
                    return _codiceZona;
                }
                set
                {
                    _codiceZona = value;
                    if (EntityOwner != null)
                    {
                        ((ZonaMG)EntityOwner).CodiceZona = value;
                    }
                }
            }
            
            [DataMember]
            public decimal DittaCg18
            {
                get
                {
                    if (EntityOwner != null)
                    {
                        return ((ZonaMG)EntityOwner).DittaCg18;
                    }
                    return _dittaCg18;
                }
                set
                {
                    _dittaCg18 = value;
                    if (EntityOwner != null)
                    {
                        ((ZonaMG)EntityOwner).DittaCg18 = value;
                    }
                }
            }
            
            [DataMember]
            public string MacroareaMg08
            {
                get
                {
                    if (EntityOwner != null)
                    {
                        return ((ZonaMG)EntityOwner).MacroareaMg08;
                    }
                    return _macroareaMg08;
                }
                set
                {
                    _macroareaMg08 = value;
                    if (EntityOwner != null)
                    {
                        ((ZonaMG)EntityOwner).MacroareaMg08 = value;
                    }
                }
            }
            
            [DataMember]
            public decimal TipocfMg08
            {
                get
                {
                    if (EntityOwner != null)
                    {
                        return ((ZonaMG)EntityOwner).TipocfMg08;
                    }
                    return _tipocfMg08;
                }
                set
                {
                    _tipocfMg08 = value;
                    if (EntityOwner != null)
                    {
                        ((ZonaMG)EntityOwner).TipocfMg08 = value;
                    }
                }
            }
            #endregion

            #region Predefined Properties

            /// <summary>
            /// Fallback storage read only while EntityOwner is null; the setters also keep it
            /// updated when bound.
            /// </summary>
            private string _areaMGMg08;
            private string _codiceZona;
            private decimal _dittaCg18;
            private string _macroareaMg08;
            private decimal _tipocfMg08;
            #endregion
        }
        #endregion

        #region Predefined Properties

        /// <summary>
        /// Backing fields. For the four parent-derived values they are returned only while Parent
        /// is null.
        /// </summary>
        private string _areaMGMg08;
        private string _codiceZona;
        private string _descrzona;
        private decimal _dittaCg18;
        private int? _idEntityWithDescriptions;
        private decimal? _idmediaCg99;
        private int _idprov;
        private string _macroareaMg08;
        private decimal _tipocfMg08;
        private DescrizioneLinguaMGSet _descrizioniLingua;
        #endregion

        #region Constructors

        static ZonaMG()
        {
            // Registers ZonaMG_Validations as the metadata type with TypeDescriptor, so
            // attribute-based validation that goes through TypeDescriptor sees those rules for
            // ZonaMG.
            TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(ZonaMG), typeof(ZonaMG_Validations)), typeof(ZonaMG));
        }

        public ZonaMG()
        {
            // Fixed value passed to the description helper whenever Descrzona is set; it is
            // assigned here before any description can be written.
            _idEntityWithDescriptions = 1012;
            // Goes through the internal setter, so the new set is registered with
            // AddChildrenCollection right away instead of waiting for the getter's lazy path.
            DescrizioniLingua = new DescrizioneLinguaMGSet(this);
        }
        #endregion

        #region Persistent Properties
        
        /// <summary>
        /// Mirrors the parent's CodiceAreaMG, not a property of the same name.
        /// </summary>
        [DataMember]
        [MaxTextLength(3)]
        [Mandatory]
        internal string AreaMGMg08
        {
            get
            {
                // While a parent is attached the value is read live from it on every access, so
                // later changes on the parent show through.
                if (Parent != null)
                {
                    var tmpValue = (string)Parent.GetPropertyValue("CodiceAreaMG");
                    return (string)Parent.GetPropertyValue("CodiceAreaMG");
                }

                return _areaMGMg08;
            }

            private set
            {
                // Notifications and the key update happen only for a changed value with no parent.
                // The field is stored before CurrentKey is written: if the key writes back into
                // this entity, the re-entrant call sees an equal value and takes the else branch,
                // which ends the loop. In every other case the field is overwritten silently.
                if (!object.Equals(value, _areaMGMg08) && Parent == null)
                {
                    OnPropertyChanging("AreaMGMg08");
                    _areaMGMg08 = value;
                    CurrentKey.AreaMGMg08 = value;
                    OnPropertyChanged("AreaMGMg08");
                }
                else 
                    _areaMGMg08 = value;
            }
        }
        
        [DataMember]
        [MaxTextLength(3)]
        [Mandatory]
        public string CodiceZona
        {
            get
            {
                return _codiceZona;
            }

            // CodiceZona is the only key field not taken from the parent, so it updates the key
            // whenever the value changes, whether or not a Parent is set.
            internal set
            {
                if (!object.Equals(value, _codiceZona))
                {
                    OnPropertyChanging("CodiceZona");
                    _codiceZona = value;
                    CurrentKey.CodiceZona = value;
                    OnPropertyChanged("CodiceZona");
                }
            }
        }
        
        [DataMember]
        [MaxTextLength(30)]
        [Mandatory]
        public string Descrzona
        {
            get
            {
                return _descrzona;
            }

            // The description collection is updated before PropertyChanged fires, so listeners see
            // both changes at once.
            set
            {
                if (!object.Equals(value, _descrzona))
                {
                    OnPropertyChanging("Descrzona");
                    _descrzona = value;

                    PostSet_Descrzona(value);
                    OnPropertyChanged("Descrzona");
                }
            }
        }

        private void PostSet_Descrzona(string value)
        {
            // Uses the Idprov and IdEntityWithDescriptions values current at this moment. If
            // Idprov is changed later, the stored description is not resent.
            DescrizioniLinguaMGHelper.InsertOrUpdateDescription(this.DescrizioniLingua, value, Idprov, IdEntityWithDescriptions, true);
        }
        
        /// <summary>
        /// Same parent-mirroring pattern as AreaMGMg08, reading the parent's DittaCg18.
        /// </summary>
        [DataMember]
        [Mandatory]
        [WellFormedNumber(5,0)]
        internal decimal DittaCg18
        {
            get
            {
                if (Parent != null)
                {
                    var tmpValue = (decimal)Parent.GetPropertyValue("DittaCg18");
                    return (decimal)Parent.GetPropertyValue("DittaCg18");
                }

                return _dittaCg18;
            }

            private set
            {
                if (!object.Equals(value, _dittaCg18) && Parent == null)
                {
                    OnPropertyChanging("DittaCg18");
                    _dittaCg18 = value;
                    CurrentKey.DittaCg18 = value;
                    OnPropertyChanged("DittaCg18");
                }
                else 
                    _dittaCg18 = value;
            }
        }
        
        [DataMember]
        public int? IdEntityWithDescriptions
        {
            get
            {
                return _idEntityWithDescriptions;
            }

            private set
            {
                if (!object.Equals(value, _idEntityWithDescriptions))
                {
                    OnPropertyChanging("IdEntityWithDescriptions");
                    _idEntityWithDescriptions = value;

                    OnPropertyChanged("IdEntityWithDescriptions");
                }
            }
        }
        
        /// <summary>
        /// Plain nullable value. It is not part of the key, Equals or GetHashCode.
        /// </summary>
        [DataMember]
        [WellFormedNumber(12,0)]
        public decimal? IdmediaCg99
        {
            get
            {
                return _idmediaCg99;
            }

            set
            {
                if (!object.Equals(value, _idmediaCg99))
                {
                    OnPropertyChanging("IdmediaCg99");
                    _idmediaCg99 = value;

                    OnPropertyChanged("IdmediaCg99");
                }
            }
        }
        
        /// <summary>
        /// Not part of the key or equality, but it feeds the description helper when Descrzona is
        /// set.
        /// </summary>
        [DataMember]
        [WellFormedNumber(10,0)]
        [Mandatory]
        public int Idprov
        {
            get
            {
                return _idprov;
            }

            set
            {
                if (!object.Equals(value, _idprov))
                {
                    OnPropertyChanging("Idprov");
                    _idprov = value;

                    OnPropertyChanged("Idprov");
                }
            }
        }
        
        /// <summary>
        /// Mirrors the parent's MacroareaMg07. Note the different suffix in the name passed to
        /// GetPropertyValue.
        /// </summary>
        [DataMember]
        [MaxTextLength(3)]
        [Mandatory]
        internal string MacroareaMg08
        {
            get
            {
                if (Parent != null)
                {
                    var tmpValue = (string)Parent.GetPropertyValue("MacroareaMg07");
                    return (string)Parent.GetPropertyValue("MacroareaMg07");
                }

                return _macroareaMg08;
            }

            private set
            {
                if (!object.Equals(value, _macroareaMg08) && Parent == null)
                {
                    OnPropertyChanging("MacroareaMg08");
                    _macroareaMg08 = value;
                    CurrentKey.MacroareaMg08 = value;
                    OnPropertyChanged("MacroareaMg08");
                }
                else 
                    _macroareaMg08 = value;
            }
        }
        
        /// <summary>
        /// Mirrors the parent's TipocfMg07, using the same pattern as the other parent-derived
        /// fields.
        /// </summary>
        [DataMember]
        [Mandatory]
        [WellFormedNumber(1,0)]
        internal decimal TipocfMg08
        {
            get
            {
                if (Parent != null)
                {
                    var tmpValue = (decimal)Parent.GetPropertyValue("TipocfMg07");
                    return (decimal)Parent.GetPropertyValue("TipocfMg07");
                }

                return _tipocfMg08;
            }

            private set
            {
                if (!object.Equals(value, _tipocfMg08) && Parent == null)
                {
                    OnPropertyChanging("TipocfMg08");
                    _tipocfMg08 = value;
                    CurrentKey.TipocfMg08 = value;
                    OnPropertyChanged("TipocfMg08");
                }
                else 
                    _tipocfMg08 = value;
            }
        }
        #endregion

        #region Collection Properties

        [DataMember]
        [InternalMultipleRelation]
        public DescrizioneLinguaMGSet DescrizioniLingua
        {
            get
            {
                // Created on first access and registered as a child collection, so callers never
                // get null even if deserialization left the field empty.
                if (_descrizioniLingua == null)
                {
                    _descrizioniLingua = new DescrizioneLinguaMGSet(this);
                    AddChildrenCollection(_descrizioniLingua);
                }
                return _descrizioniLingua;
            }

            internal set
            {
                if (!object.Equals(value, _descrizioniLingua))
                {
                    OnPropertyChanging("DescrizioniLingua");
                    // The old collection is unregistered before the new one is added, so only one
                    // DescrizioneLingua set stays attached as a child.
                    if (_descrizioniLingua != null)
                    {
                        RemoveChildrenCollection(_descrizioniLingua);
                    }
                    _descrizioniLingua = value;
                    AddChildrenCollection(_descrizioniLingua);

                    OnPropertyChanged("DescrizioniLingua");
                }
            }
        }
        #endregion

        #region Entity Navigation Properties
        
        [DataMember]
        public AreaMG Parent
        {
            get
            {
                // ParentEntity is cast with "as", so a parent of any other type reads as null
                // here. The parent-derived getters then fall back to their fields.
                return ((IEntity)this).ParentEntity as AreaMG;
            }

            set
            {
                // ParentEntity is assigned before the copies, so the private setters see Parent !=
                // null and take their silent branch. The fields get the parent's values without
                // extra notifications or key writes. Setting Parent to null copies nothing, and
                // the getters then return the values copied last.
                if (!object.Equals(value, ((IEntity)this).ParentEntity))
                {
                    OnPropertyChanging("Parent");
                    ((IEntity)this).ParentEntity = value;
                    if (value != null)
                    {
                        // Each value is fetched by property name from the parent. A missing name
                        // or a type mismatch would surface as a cast failure here.
                        AreaMGMg08 = (string)Parent.GetPropertyValue("CodiceAreaMG");
                        DittaCg18 = (decimal)Parent.GetPropertyValue("DittaCg18");
                        MacroareaMg08 = (string)Parent.GetPropertyValue("MacroareaMg07");
                        TipocfMg08 = (decimal)Parent.GetPropertyValue("TipocfMg07");
                    }
                    OnPropertyChanged("Parent");
                }
            }
        }
        #endregion

        #region Methods For Cloning

        #region Methods For Equals

        /// <summary>
        /// Equality is decided only after base.Equals succeeds. It then compares the five key
        /// fields, the base added-items check and, if implemented, the ExtendEquals hook.
        /// Descrzona, Idprov, IdmediaCg99 and the description set are not compared.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (!base.Equals(obj))
                return false;

            // A direct cast that relies on base.Equals having returned true for obj.
            ZonaMG t = (ZonaMG)obj;

            if (!object.Equals(this.AreaMGMg08, t.AreaMGMg08))
                return false;
            if (!object.Equals(this.CodiceZona, t.CodiceZona))
                return false;
            if (!object.Equals(this.DittaCg18, t.DittaCg18))
                return false;
            if (!object.Equals(this.MacroareaMg08, t.MacroareaMg08))
                return false;
            if (!object.Equals(this.TipocfMg08, t.TipocfMg08))
                return false;
            
            if (!this.CustomEqualityEvaluationForAddedItems(t))
                return false;

            // A subtype or partial part can add comparisons by implementing
            // ICanExtendEntityEquals<ZonaMG>; without it the key comparison decides.
            ICanExtendEntityEquals<ZonaMG> extensionEquals = this as ICanExtendEntityEquals<ZonaMG>;
            if (extensionEquals == null)
                return true;
            return extensionEquals.ExtendEquals(t);
        }

        public override int GetHashCode()
        {
            // XOR of the key fields' hashes, where a null string contributes 0. With CodiceZona
            // null and the others set, the hash is AreaMGMg08 ^ DittaCg18 ^ MacroareaMg08 ^
            // TipocfMg08. The extension hash is XORed in the same way, matching Equals.
            int hash = (AreaMGMg08 != null ? AreaMGMg08.GetHashCode() : 0) ^ 
                (CodiceZona != null ? CodiceZona.GetHashCode() : 0) ^ 
                DittaCg18.GetHashCode() ^ 
                (MacroareaMg08 != null ? MacroareaMg08.GetHashCode() : 0) ^ 
                TipocfMg08.GetHashCode();

               
            ICanExtendEntityEquals<ZonaMG> extensionEquals = this as ICanExtendEntityEquals<ZonaMG>;
            if (extensionEquals == null)
                return hash;
            return hash ^ extensionEquals.ExtendGetHashCode();
        }

        public static bool operator == (ZonaMG obj, ZonaMG other)
        {
            // Casting to object avoids calling this operator again. Two nulls are equal, a null
            // left side against a non-null right side is not, and otherwise Equals decides.
            return (object)obj == null ? (object)other == null : obj.Equals(other);
        }

        public static bool operator != (ZonaMG obj, ZonaMG other)
        {
            return !(obj == other);
        }
        #endregion

        /// <summary>
        /// Unbound key with empty fields.
        /// </summary>
        public override IEntityKey CreateKey()
        {
            return new ZonaMGKey();
        }

        public override IEntityKey CreateKey(IEntity currentEntity)
        {
            // Bound key for the given entity. The cast throws InvalidCastException if the entity
            // is not a ZonaMG.
            return new ZonaMGKey((ZonaMG)currentEntity);
        }

        public ZonaMGKey CurrentKey
        {
            get
            {
                // Typed view of the base key. The cast assumes the base stored a key created by
                // one of the CreateKey overloads above.
                return (ZonaMGKey)((IEntityWithKey)this).CurrentKey;
            }
        }
        #endregion

        #region Database Informations
        
        /// <summary>
        /// Column names of MG09_ZONE, one for each persisted property. IdEntityWithDescriptions and
        /// DescrizioniLingua have no column here.
        /// </summary>
        public static class DatabaseInformations
        {
            public const string TableName = "MG09_ZONE";
            public const string AreaMGMg08 = "MG09_AREA_MG08";
            public const string CodiceZona = "MG09_ZONA";
            public const string Descrzona = "MG09_DESCRZONA";
            public const string DittaCg18 = "MG09_DITTA_CG18";
            public const string IdmediaCg99 = "MG09_IDMEDIA_CG99";
            public const string Idprov = "MG09_IDPROV";
            public const string MacroareaMg08 = "MG09_MACROAREA_MG08";
            public const string TipocfMg08 = "MG09_TIPOCF_MG08";
        }
        #endregion

        #region Informations
        
        /// <summary>
        /// Property-name strings matching the members above; "new" hides the base type's
        /// Informations class.
        /// </summary>
        public new static class Informations
        {
            
            public const string EntityName = "ZonaMG";
            public const string EntitySetName = "ZonaMGSet";
            
            public const string AreaMGMg08 = "AreaMGMg08";
            public const string CodiceZona = "CodiceZona";
            public const string Descrzona = "Descrzona";
            public const string DittaCg18 = "DittaCg18";
            public const string IdEntityWithDescriptions = "IdEntityWithDescriptions";
            public const string IdmediaCg99 = "IdmediaCg99";
            public const string Idprov = "Idprov";
            public const string MacroareaMg08 = "MacroareaMg08";
            public const string TipocfMg08 = "TipocfMg08";
            public const string DescrizioniLingua = "DescrizioniLingua";
            public const string Parent = "Parent";
        }
        #endregion
    }
}
