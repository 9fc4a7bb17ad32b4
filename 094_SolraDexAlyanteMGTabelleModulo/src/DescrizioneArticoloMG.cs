/*
 * Holds one description row of a warehouse article (short and extended text, notes, media id,
 * language, last change), keyed by article code, company, language and option. Three of the key
 * parts (article code, company, option) are not set by callers: when a parent ArticoloMG is
 * attached they are read live from it, and the Parent setter also copies them into local fields.
 * The language part comes either directly or from an attached LinguaCO. The nested key class reads
 * and writes through its owning entity when it has one. Equality and hashing use the same four key
 * values.
 */
using System;
using System.ComponentModel.DataAnnotations;
using SolraDex.AlyCE.DomainModel;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel.Validations;

namespace SolraDex.Alyante.MG_TabelleModulo
{
    [DataContract(IsReference = true)]
    [MetadataType(typeof(DescrizioneArticoloMG_Validations))]
    public class DescrizioneArticoloMG : BaseEntity, IEntityWithTypedKey<DescrizioneArticoloMG.DescrizioneArticoloMGKey>
    {
        /// <summary>
        /// Physical table and column names, kept beside the property names in Informations so both
        /// can be mapped by the same identifiers.
        /// </summary>
        public static class DatabaseInformations
        {
            public const string TableName = "MG87_ARTDESC";

            public const string CodArtMg66 = "MG87_CODART_MG66";
            public const string Descart = "MG87_DESCART";
            public const string Descartest = "MG87_DESCARTEST";
            public const string DittaCg18 = "MG87_DITTA_CG18";
            public const string IdmediaCg99 = "MG87_IDMEDIA_CG99";
            public const string Lastchange = "MG87_LASTCHANGE";
            public const string LinguaMg52 = "MG87_LINGUA_MG52";
            public const string Mg87Guid = "MG87_GUID";
            public const string Noteart = "MG87_NOTEART";
            public const string OpzioneMg5e = "MG87_OPZIONE_MG5E";
        }

        /// <summary>
        /// Entity, entity-set and property names as strings; the property-name constants match the
        /// strings passed to OnPropertyChanging and OnPropertyChanged below.
        /// </summary>
        public static class Informations
        {
            public const string EntityName = "DescrizioneArticoloMG";
            public const string EntitySetName = "DescrizioneArticoloMGSet";

            public const string CodArtMg66 = "CodArtMg66";
            public const string Descart = "Descart";
            public const string Descartest = "Descartest";
            public const string DittaCg18 = "DittaCg18";
            public const string IdmediaCg99 = "IdmediaCg99";
            public const string Lastchange = "Lastchange";
            public const string LinguaMg52 = "LinguaMg52";
            public const string Mg87Guid = "Mg87Guid";
            public const string Noteart = "Noteart";
            public const string OpzioneMg5e = "OpzioneMg5e";
            public const string Parent = "Parent";
            public const string LinguaCO = "LinguaCO";

        }

        /// <summary>
        /// Backing value used only while no parent is attached; once Parent is set the getter
        /// ignores it and reads the parent instead.
        /// </summary>
        private string _codArtMg66;
        [DataMember]
        [Mandatory]
        [MaxTextLength(25)]
        internal string CodArtMg66
        {
            // With a parent, the article code always comes from the parent's CodiceArticoloMG, so
            // a value stored earlier in the field is hidden rather than lost.
            get 
            {
                if ((this.Parent != null))
                {
                    object _CodArtMg66ParentPropertyVariable = (string)Parent.GetPropertyValue("CodiceArticoloMG");
                    return (string)Parent.GetPropertyValue("CodiceArticoloMG");
                }
                else
                    return this._codArtMg66; 
            }
            // Only a real change with no parent raises notifications and updates the key. The
            // field is written before CurrentKey, so if the key writes the value back to this
            // entity, the value already matches and the call falls into the silent else branch
            // instead of notifying again. Any other case, including calls made while a parent is
            // attached, just stores the field.
            private set
            {
                if (!object.Equals(value, this._codArtMg66) && (this.Parent == null))
                {
                    this.OnPropertyChanging("CodArtMg66");
                    this._codArtMg66 = value;
                    this.CurrentKey.CodArtMg66 = value;
                    this.OnPropertyChanged("CodArtMg66");
                }
                else
                    this._codArtMg66 = value;
            }
        }

        private string _descart;
        [DataMember]
        [Mandatory]
        [MaxTextLength(72)]
        public string Descart
        {
            get { return _descart; }
            set
            {
                if (!object.Equals(value, this._descart))
                {
                    this.OnPropertyChanging("Descart");
                    _descart = value;
                    OnPropertyChanged("Descart");
                }
            }
        }

        /// <summary>
        /// Extended description, allowing up to 1672 characters against 72 for Descart.
        /// </summary>
        private string _descartest;
        [DataMember]
        [MaxTextLength(1672)]
        public string Descartest
        {
            get { return _descartest; }
            set
            {
                if (!object.Equals(value, this._descartest))
                {
                    this.OnPropertyChanging("Descartest");
                    _descartest = value;
                    OnPropertyChanged("Descartest");
                }
            }
        }

        /// <summary>
        /// Company part of the key; it follows the same parent-first rule as CodArtMg66.
        /// </summary>
        private decimal _dittaCg18;
        [DataMember]
        [Mandatory]
        [WellFormedNumber(5, 0)]
        internal decimal DittaCg18
        {
            get 
            {
                // The unboxing cast requires the parent's Ditta to be a boxed decimal; a null or
                // any other type throws.
                if ((this.Parent != null))
                {
                    object _DittaCg18ParentPropertyVariable = (decimal)Parent.GetPropertyValue("Ditta");
                    return (decimal)Parent.GetPropertyValue("Ditta");
                }
                else
                    return this._dittaCg18; 
            }
            // Same guard as the CodArtMg66 setter: notifications and the key update happen only
            // without a parent, and the field is assigned before the key.
            private set
            {
                if (!object.Equals(value, this._dittaCg18) && (this.Parent == null))
                {
                    this.OnPropertyChanging("DittaCg18");
                    this._dittaCg18 = value;
                    this.CurrentKey.DittaCg18 = value;
                    this.OnPropertyChanged("DittaCg18");
                }
                else
                    this._dittaCg18 = value;
            }
        }

        private decimal? _idmediaCg99;
        [DataMember]
        [WellFormedNumber(12, 0)]
        public decimal? IdmediaCg99
        {
            get { return _idmediaCg99; }
            set
            {
                if (!object.Equals(value, this._idmediaCg99))
                {
                    this.OnPropertyChanging("IdmediaCg99");
                    _idmediaCg99 = value;
                    OnPropertyChanged("IdmediaCg99");
                }
            }
        }

        private DateTime? _lastchange;
        [DataMember]
        public DateTime? Lastchange
        {
            get { return _lastchange; }
            set
            {
                if (!object.Equals(value, this._lastchange))
                {
                    this.OnPropertyChanging("Lastchange");
                    _lastchange = value;
                    OnPropertyChanged("Lastchange");
                }
            }
        }

        /// <summary>
        /// Language part of the key. Unlike the other three key parts it has a public setter, is
        /// never read from the parent, and is filled automatically when LinguaCO is set.
        /// </summary>
        private string _linguaMg52;
        [DataMember]
        [UpperCase]
        [MaxTextLength(4)]
        public string LinguaMg52
        {
            get { return _linguaMg52; }
            set
            {
                // This setter does not touch CurrentKey; the key's LinguaMg52 getter reads this
                // property through its owner instead.
                if (!object.Equals(value, this._linguaMg52))
                {
                    this.OnPropertyChanging("LinguaMg52");
                    _linguaMg52 = value;
                    OnPropertyChanged("LinguaMg52");
                }
            }
        }

        /// <summary>
        /// Mandatory row identifier, set to a fresh Guid by every instance constructor.
        /// </summary>
        private Guid _mg87Guid;
        [DataMember]
        [Mandatory]
        public Guid Mg87Guid
        {
            get { return _mg87Guid; }
            set
            {
                if (!object.Equals(value, this._mg87Guid))
                {
                    this.OnPropertyChanging("Mg87Guid");
                    _mg87Guid = value;
                    OnPropertyChanged("Mg87Guid");
                }
            }
        }

        private string _noteart;
        [DataMember]
        [MaxTextLength(3600)]
        public string Noteart
        {
            get { return _noteart; }
            set
            {
                if (!object.Equals(value, this._noteart))
                {
                    this.OnPropertyChanging("Noteart");
                    _noteart = value;
                    OnPropertyChanged("Noteart");
                }
            }
        }

        /// <summary>
        /// Option part of the key, read from the parent's OpzioneMg5e when a parent is attached.
        /// </summary>
        private string _opzioneMg5e;
        [DataMember]
        [MaxTextLength(20)]
        internal string OpzioneMg5e
        {
            get 
            {
                if ((this.Parent != null))
                {
                    object _OpzioneMg5eParentPropertyVariable = (string)Parent.GetPropertyValue("OpzioneMg5e");
                    return (string)Parent.GetPropertyValue("OpzioneMg5e");
                }
                else
                    return this._opzioneMg5e; 
            }
            // Same guarded pattern as the other parent-derived key setters, with the field written
            // before CurrentKey.
            private set
            {
                if (!object.Equals(value, this._opzioneMg5e) && (this.Parent == null))
                {
                    this.OnPropertyChanging("OpzioneMg5e");
                    this._opzioneMg5e = value;
                    this.CurrentKey.OpzioneMg5e = value;
                    this.OnPropertyChanged("OpzioneMg5e");
                }
                else
                    this._opzioneMg5e = value;
            }
        }

        /// <summary>
        /// Called from the public constructor, so even a deserialised or blank instance starts with
        /// a non-empty Guid until it is overwritten.
        /// </summary>
        private void PartialConstructor()
        {
            Mg87Guid = Guid.NewGuid();
        }

        /// <summary>
        /// Registers DescrizioneArticoloMG_Validations as the metadata source, so that
        /// TypeDescriptor-based readers see the validation attributes declared on that type for
        /// this class.
        /// </summary>
        static DescrizioneArticoloMG()
        {
            System.ComponentModel.TypeDescriptor.AddProviderTransparent(new System.ComponentModel.DataAnnotations.AssociatedMetadataTypeTypeDescriptionProvider(typeof(DescrizioneArticoloMG), typeof(DescrizioneArticoloMG_Validations)), typeof(DescrizioneArticoloMG));
        }

        public DescrizioneArticoloMG()
            : base()
        {
            PartialConstructor();
        }

        /// <summary>
        /// Gets the CurrentKey of DescrizioneArticoloMG.
        /// </summary>
        public new DescrizioneArticoloMGKey CurrentKey { get { return (DescrizioneArticoloMGKey)((IEntityWithKey)this).CurrentKey; } }

        /// <summary>
        /// Key holding the four identifying values. When it has an EntityOwner every property reads
        /// and writes through that entity; without one it keeps its own private copies.
        /// </summary>
        [DataContract(IsReference = true)]
        public class DescrizioneArticoloMGKey : BaseKey
        {
            public DescrizioneArticoloMGKey()
                : base()
            { }

            public DescrizioneArticoloMGKey(DescrizioneArticoloMG currentEntity)
                : base(currentEntity)
            { }

            private string _codArtMg66;
            
            [DataMember]
            public string CodArtMg66
            {
                get
                {
                    // An owned key never goes stale: it reports the entity's current value, which
                    // may come from the entity's parent.
                    if (!(this.EntityOwner is null))
                    {
                        return ((DescrizioneArticoloMG)EntityOwner).CodArtMg66;
                    }
                    return this._codArtMg66;
                }
                // The local copy is always stored. The write-back to the owner reaches the
                // entity's private setter, which ignores key updates while a parent is attached
                // and only stores the field.
                set
                {
                    _codArtMg66 = value;
                    if (!(EntityOwner is null))
                    {
                        ((DescrizioneArticoloMG)EntityOwner).CodArtMg66 = value;
                    }
                }
            }
            
            private decimal _dittaCg18;
            
            [DataMember]
            public decimal DittaCg18
            {
                // Reads the company from the owning entity when there is one, so the key matches
                // the parent-derived value.
                get
                {
                    if (!(this.EntityOwner is null))
                    {
                        return ((DescrizioneArticoloMG)EntityOwner).DittaCg18;
                    }
                    return this._dittaCg18;
                }
                // Keeps a local copy and also pushes the value to the owner, following the same
                // rule as CodArtMg66.
                set
                {
                    _dittaCg18 = value;
                    if (!(EntityOwner is null))
                    {
                        ((DescrizioneArticoloMG)EntityOwner).DittaCg18 = value;
                    }
                }
            }
            
            private string _linguaMg52;
            
            [DataMember]
            public string LinguaMg52
            {
                // Language value read from the owner, which may have been filled from LinguaCO.
                get
                {
                    if (!(this.EntityOwner is null))
                    {
                        return ((DescrizioneArticoloMG)EntityOwner).LinguaMg52;
                    }
                    return this._linguaMg52;
                }
                // Writes go through the owner's public setter, which raises its change
                // notifications.
                set
                {
                    _linguaMg52 = value;
                    if (!(EntityOwner is null))
                    {
                        ((DescrizioneArticoloMG)EntityOwner).LinguaMg52 = value;
                    }
                }
            }
            
            private string _opzioneMg5e;
            
            [DataMember]
            public string OpzioneMg5e
            {
                // Option value read from the owner, taken from its parent when one is attached.
                get
                {
                    if (!(this.EntityOwner is null))
                    {
                        return ((DescrizioneArticoloMG)EntityOwner).OpzioneMg5e;
                    }
                    return this._opzioneMg5e;
                }
                // Stored locally and pushed to the owner's private setter, which stores only the
                // field while a parent is attached.
                set
                {
                    _opzioneMg5e = value;
                    if (!(EntityOwner is null))
                    {
                        ((DescrizioneArticoloMG)EntityOwner).OpzioneMg5e = value;
                    }
                }
            }
        }

        /// <summary>
        /// Gets or sets the Parent.
        /// </summary>
        /// <value>The Parent.</value>
        [DataMember]
        public new ArticoloMG Parent
        {
            // Returns null both when no parent is set and when the stored parent entity is not an
            // ArticoloMG.
            get
            {
                return ((IEntity)this).ParentEntity as ArticoloMG;
            }
            // After assignment Parent is no longer null, so the three private setters called here
            // only store their fields without notifications or key updates. Those copies are what
            // the getters fall back to if the parent is later cleared. Setting null leaves the
            // last copied values in place.
            internal set
            {
                if (!object.Equals(value, ((IEntity)this).ParentEntity))
                {
                    OnPropertyChanging("Parent");
                    ((IEntity)this).ParentEntity = value;

                    if (value != null)
                    {
                        CodArtMg66 = (string)Parent.GetPropertyValue("CodiceArticoloMG");
                        DittaCg18 = (decimal)Parent.GetPropertyValue("Ditta");
                        OpzioneMg5e = (string)Parent.GetPropertyValue("OpzioneMg5e");
                    }

                    OnPropertyChanged("Parent");
                }
            }
        }

        /// <summary>
        /// External relation to a language record; assigning it drives LinguaMg52.
        /// </summary>
        private SolraDex.Alyante.CO_TabelleModulo.LinguaCO _linguaCO;
        [DataMember]
        [ExternalRelation]
        public SolraDex.Alyante.CO_TabelleModulo.LinguaCO LinguaCO
        {
            get
            {
                return _linguaCO;
            }
            // Keeps LinguaMg52 in step with the relation, for example a LinguaCO whose CodLingua
            // is "ITA" sets LinguaMg52 to "ITA", and clearing the relation sets LinguaMg52 to
            // null. Setting LinguaMg52 directly does not update this reference.
            set
            {
                if (!object.Equals(value, this._linguaCO))
                {
                    OnPropertyChanging("LinguaCO");
                    _linguaCO = value;
                    if (value != null)
                    {
                        LinguaMg52 = (string)((BaseEntity)LinguaCO).GetPropertyValue("CodLingua");
                    }
                    else
                    {
                        LinguaMg52 = null;
                    }
                    OnPropertyChanged("LinguaCO");
                }
            }
        }

        /// <summary>
        /// Hands the relation name "LinguaCO" and the given key to LoadExternal, which resolves the
        /// related record.
        /// </summary>
        public void SetExternal_LinguaCO_FromKey(SolraDex.Alyante.CO_TabelleModulo.LinguaCO.LinguaCOKey externalKey)
        {
            LoadExternal("LinguaCO", externalKey);
        }

        /// <summary>
        /// Compares in order: the base check, the four key values read through their getters (so
        /// parent-derived values are used), the added-item check, and finally ExtendEquals when
        /// this instance implements ICanExtendEntityEquals. Non-key fields such as Descart or
        /// Mg87Guid are not compared here.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (!base.Equals(obj)) return false;
            DescrizioneArticoloMG other = (DescrizioneArticoloMG)obj;

            if (!object.Equals(CodArtMg66, other.CodArtMg66)) return false;
            if (!object.Equals(DittaCg18, other.DittaCg18)) return false;
            if (!object.Equals(LinguaMg52, other.LinguaMg52)) return false;
            if (!object.Equals(OpzioneMg5e, other.OpzioneMg5e)) return false;

            if (!CustomEqualityEvaluationForAddedItems(other))
                return false;

            var _entityExtender = this as ICanExtendEntityEquals<DescrizioneArticoloMG>;
            if (_entityExtender == null) return true;

            return _entityExtender.ExtendEquals(other);
        }

        /// <summary>
        /// XORs the hashes of the same four key values Equals compares, with null strings
        /// contributing 0. When the extender is present its hash is XORed in as well, matching the
        /// extended Equals.
        /// </summary>
        public override int GetHashCode()
        {
            int _hashCode = (CodArtMg66 != null ? CodArtMg66.GetHashCode() : 0) ^ DittaCg18.GetHashCode() ^ (LinguaMg52 != null ? LinguaMg52.GetHashCode() : 0) ^ (OpzioneMg5e != null ? OpzioneMg5e.GetHashCode() : 0);


            var _entityExtender = this as ICanExtendEntityEquals<DescrizioneArticoloMG>;
            if (_entityExtender == null) return _hashCode;

            return _hashCode ^ _entityExtender.ExtendGetHashCode();
        }

        /// <summary>
        /// Two null references are equal. A null left operand against a non-null right one gives
        /// false. Otherwise the overridden Equals decides.
        /// </summary>
        public static bool operator == (DescrizioneArticoloMG obj, DescrizioneArticoloMG other)
        {
            return obj is null ? other is null : obj.Equals(other);
        }

        public static bool operator !=(DescrizioneArticoloMG obj, DescrizioneArticoloMG other)
        {
            return !(obj == other);
        }

        /// <summary>
        /// Key without an owner, so it uses only its own stored values.
        /// </summary>
        public override IEntityKey CreateKey()
        {
            return new DescrizioneArticoloMGKey();
        }

        /// <summary>
        /// Key bound to the given entity, so its properties read and write that entity's key
        /// values; the cast throws if the entity is not a DescrizioneArticoloMG.
        /// </summary>
        public override IEntityKey CreateKey(IEntity currentEntity)
        {
            return new DescrizioneArticoloMGKey((DescrizioneArticoloMG)currentEntity);
        }
    }
}
