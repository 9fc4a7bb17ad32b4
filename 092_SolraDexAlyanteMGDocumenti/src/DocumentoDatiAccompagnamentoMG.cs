using System;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;

namespace SolraDex.Alyante.MG_Documenti
{
    /// <summary>
    /// The validation attributes for this entity are declared on
    /// DocumentoDatiAccompagnamentoMG_Validations and joined to this type at run time.
    /// </summary>
    [MetadataType(typeof(DocumentoDatiAccompagnamentoMG_Validations))]
    [DataContract(IsReference = true)]
    public class DocumentoDatiAccompagnamentoMG : BaseEntity, IEntityWithTypedKey<DocumentoDatiAccompagnamentoMG.DocumentoDatiAccompagnamentoMGKey>
    {
        #region Static Constructor
        static DocumentoDatiAccompagnamentoMG()
        {
           // Registers the validations class as metadata for this type, so anything reading
           // attributes through TypeDescriptor also sees those rules. It runs once, before the
           // type is first used.
           TypeDescriptor.AddProviderTransparent(new System.ComponentModel.DataAnnotations.AssociatedMetadataTypeTypeDescriptionProvider(typeof(DocumentoDatiAccompagnamentoMG), typeof(DocumentoDatiAccompagnamentoMG_Validations)), typeof(DocumentoDatiAccompagnamentoMG));
        }
        #endregion

        #region Costructors
        public DocumentoDatiAccompagnamentoMG()
        {
        }

        #endregion

        #region Fields
        private string _codAspettoMg99;
        private string _codCautraspMg13;
        private string _codImballoMg95;
        private string _codPortoMg91;
        private string _codTipospedMg93;
        private DateTime? _datainiztrasp;
        private DateTime? _dataritvet1;
        private DateTime? _dataritvet2;
        private string _descaspetto;
        private string _descrlettint;
        /// <summary>
        /// These two hold the key only while no Parent is attached. Otherwise they keep the values
        /// last copied from a parent.
        /// </summary>
        private decimal _dittaCg18;
        private string _numregCo99;
        private decimal? _orainiziotrasp;
        private decimal? _oraritvet1;
        private decimal? _oraritvet2;
        private decimal? _pesolordo;
        private decimal? _pesonetto;
        private string _spedizMg15;
        private string _targarim1;
        private string _targarim2;
        private string _targavet1;
        private string _targavet2;
        private decimal? _totcolli;
        private string _umpeso;
        private string _umvolume;
        private string _vettore1Mg14;
        private string _vettore2Mg14;
        private decimal? _volume;
        #endregion

        #region Properties
        /// <summary>
        /// Gets or sets the value of CodAspettoMg99 property.
        /// </summary>
        [MaxTextLength(3)]
        [DataMember]
        public string CodAspettoMg99
        {
            get
            {
                return _codAspettoMg99;
            }
            set
            {
                // Events fire only on a real change; assigning the current value, or null over
                // null, raises nothing. All the public setters below follow this rule.
                if (!Equals(value, _codAspettoMg99))
                {
                    OnPropertyChanging("CodAspettoMg99");
                    _codAspettoMg99 = value;
                    OnPropertyChanged("CodAspettoMg99");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value of CodCautraspMg13 property.
        /// </summary>
        [MaxTextLength(3)]
        [DataMember]
        public string CodCautraspMg13
        {
            get
            {
                return _codCautraspMg13;
            }
            set
            {
                if (!Equals(value, _codCautraspMg13))
                {
                    OnPropertyChanging("CodCautraspMg13");
                    _codCautraspMg13 = value;
                    OnPropertyChanged("CodCautraspMg13");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value of CodImballoMg95 property.
        /// </summary>
        [DataMember]
        [MaxTextLength(3)]
        public string CodImballoMg95
        {
            get
            {
                return _codImballoMg95;
            }
            set
            {
                if (!Equals(value, _codImballoMg95))
                {
                    OnPropertyChanging("CodImballoMg95");
                    _codImballoMg95 = value;
                    OnPropertyChanged("CodImballoMg95");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value of CodPortoMg91 property.
        /// </summary>
        [DataMember]
        [MaxTextLength(3)]
        public string CodPortoMg91
        {
            get
            {
                return _codPortoMg91;
            }
            set
            {
                if (!Equals(value, _codPortoMg91))
                {
                    OnPropertyChanging("CodPortoMg91");
                    _codPortoMg91 = value;
                    OnPropertyChanged("CodPortoMg91");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value of CodTipospedMg93 property.
        /// </summary>
        [MaxTextLength(3)]
        [DataMember]
        public string CodTipospedMg93
        {
            get
            {
                return _codTipospedMg93;
            }
            set
            {
                if (!Equals(value, _codTipospedMg93))
                {
                    OnPropertyChanging("CodTipospedMg93");
                    _codTipospedMg93 = value;
                    OnPropertyChanged("CodTipospedMg93");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value of Datainiztrasp property.
        /// </summary>
        [DataMember]
        public DateTime? Datainiztrasp
        {
            get
            {
                return _datainiztrasp;
            }
            set
            {
                // For nullable values Equals treats two nulls as equal, so clearing an empty date
                // raises no events.
                if (!Equals(value, _datainiztrasp))
                {
                    OnPropertyChanging("Datainiztrasp");
                    _datainiztrasp = value;
                    OnPropertyChanged("Datainiztrasp");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value of Dataritvet1 property.
        /// </summary>
        [DataMember]
        public DateTime? Dataritvet1
        {
            get
            {
                return _dataritvet1;
            }
            set
            {
                if (!Equals(value, _dataritvet1))
                {
                    OnPropertyChanging("Dataritvet1");
                    _dataritvet1 = value;
                    OnPropertyChanged("Dataritvet1");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value of Dataritvet2 property.
        /// </summary>
        [DataMember]
        public DateTime? Dataritvet2
        {
            get
            {
                return _dataritvet2;
            }
            set
            {
                if (!Equals(value, _dataritvet2))
                {
                    OnPropertyChanging("Dataritvet2");
                    _dataritvet2 = value;
                    OnPropertyChanged("Dataritvet2");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value of Descaspetto property.
        /// </summary>
        [MaxTextLength(72)]
        [DataMember]
        public string Descaspetto
        {
            get
            {
                return _descaspetto;
            }
            set
            {
                if (!Equals(value, _descaspetto))
                {
                    OnPropertyChanging("Descaspetto");
                    _descaspetto = value;
                    OnPropertyChanged("Descaspetto");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value of Descrlettint property.
        /// </summary>
        [MaxTextLength(72)]
        [DataMember]
        public string Descrlettint
        {
            get
            {
                return _descrlettint;
            }
            set
            {
                if (!Equals(value, _descrlettint))
                {
                    OnPropertyChanging("Descrlettint");
                    _descrlettint = value;
                    OnPropertyChanged("Descrlettint");
                }
            }
        }
        
        /// <summary>
        /// Gets the value of DittaCg18 property.
        /// </summary>
        [WellFormedNumber(5, 0)]
        [Mandatory]
        [DataMember]
        internal decimal DittaCg18
        {
            get
            {
                // While attached, the company always comes from the parent's "Ditta" and the field
                // is ignored. The unboxing cast throws if the parent returns null or a boxed value
                // that is not a decimal.
                if (this.Parent != null)
                    return (decimal)this.Parent.GetPropertyValue("Ditta");
                else
                    return _dittaCg18;
            }
            private set
            {
                // Change events and the key update happen only while detached. With a Parent
                // attached, the getter reads the parent anyway, so the value is just kept in the
                // field.
                if (!Equals(value, _dittaCg18) && this.Parent == null)
                {
                    OnPropertyChanging("DittaCg18");
                    // Assign the field before updating the key, because the key's setter calls
                    // back into this setter with the same value. On that second call Equals
                    // already holds, so it ends in the else branch. If the order were swapped, the
                    // call would see a changed value again and recurse without end.
                    _dittaCg18 = value;
                    // When the key's EntityOwner is this entity, this assignment comes back into
                    // this setter once. It stops because the field was already set.
                    this.CurrentKey.DittaCg18 = value;
                    OnPropertyChanged("DittaCg18");
                }
                else
                {
                    // Reached when the value is unchanged, when a Parent is attached, and on the
                    // call back from the key's setter. No events are raised here and the key is
                    // not touched.
                    _dittaCg18 = value;
                }
            }
        }
        
        /// <summary>
        /// Gets the value of NumregCo99 property.
        /// </summary>
        [MaxTextLength(12)]
        [Mandatory]
        [DataMember]
        internal string NumregCo99
        {
            get
            {
                // While attached, the number always comes from the parent's "NumReg". A null from
                // the parent passes through as null; a non-string value makes the cast throw.
                if (this.Parent != null)
                    return (string)this.Parent.GetPropertyValue("NumReg");
                else
                    return _numregCo99;
            }
            private set
            {
                if (!Equals(value, _numregCo99) && this.Parent == null)
                {
                    OnPropertyChanging("NumregCo99");
                    // Same order as DittaCg18: the field must hold the new value before the key's
                    // setter calls back into this setter.
                    _numregCo99 = value;
                    this.CurrentKey.NumregCo99 = value;
                    OnPropertyChanged("NumregCo99");
                }
                else
                {
                    // Reached when the value is unchanged, when a Parent is attached, and on the
                    // call back from the key's setter. No events are raised here and the key is
                    // not touched.
                    _numregCo99 = value;
                }
            }
        }

        /// <summary>
        /// Gets or sets the value of Orainiziotrasp property.
        /// </summary>
        [DataMember]
        [WellFormedNumber(4, 0)]
        public decimal? Orainiziotrasp
        {
            get
            {
                return _orainiziotrasp;
            }
            set
            {
                if (!Equals(value, _orainiziotrasp))
                {
                    OnPropertyChanging("Orainiziotrasp");
                    _orainiziotrasp = value;
                    OnPropertyChanged("Orainiziotrasp");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value of Oraritvet1 property.
        /// </summary>
        [DataMember]
        [WellFormedNumber(4, 0)]
        public decimal? Oraritvet1
        {
            get
            {
                return _oraritvet1;
            }
            set
            {
                if (!Equals(value, _oraritvet1))
                {
                    OnPropertyChanging("Oraritvet1");
                    _oraritvet1 = value;
                    OnPropertyChanged("Oraritvet1");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value of Oraritvet2 property.
        /// </summary>
        [DataMember]
        [WellFormedNumber(4, 0)]
        public decimal? Oraritvet2
        {
            get
            {
                return _oraritvet2;
            }
            set
            {
                if (!Equals(value, _oraritvet2))
                {
                    OnPropertyChanging("Oraritvet2");
                    _oraritvet2 = value;
                    OnPropertyChanged("Oraritvet2");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value of Pesolordo property.
        /// </summary>
        [WellFormedNumber(14, 5)]
        [DataMember]
        public decimal? Pesolordo
        {
            get
            {
                return _pesolordo;
            }
            set
            {
                if (!Equals(value, _pesolordo))
                {
                    OnPropertyChanging("Pesolordo");
                    _pesolordo = value;
                    OnPropertyChanged("Pesolordo");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value of Pesonetto property.
        /// </summary>
        [WellFormedNumber(14, 5)]
        [DataMember]
        public decimal? Pesonetto
        {
            get
            {
                return _pesonetto;
            }
            set
            {
                if (!Equals(value, _pesonetto))
                {
                    OnPropertyChanging("Pesonetto");
                    _pesonetto = value;
                    OnPropertyChanged("Pesonetto");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value of SpedizMg15 property.
        /// </summary>
        [DataMember]
        [MaxTextLength(3)]
        public string SpedizMg15
        {
            get
            {
                return _spedizMg15;
            }
            set
            {
                if (!Equals(value, _spedizMg15))
                {
                    OnPropertyChanging("SpedizMg15");
                    _spedizMg15 = value;
                    OnPropertyChanged("SpedizMg15");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value of Targarim1 property.
        /// </summary>
        [MaxTextLength(9)]
        [DataMember]
        public string Targarim1
        {
            get
            {
                return _targarim1;
            }
            set
            {
                if (!Equals(value, _targarim1))
                {
                    OnPropertyChanging("Targarim1");
                    _targarim1 = value;
                    OnPropertyChanged("Targarim1");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value of Targarim2 property.
        /// </summary>
        [MaxTextLength(9)]
        [DataMember]
        public string Targarim2
        {
            get
            {
                return _targarim2;
            }
            set
            {
                if (!Equals(value, _targarim2))
                {
                    OnPropertyChanging("Targarim2");
                    _targarim2 = value;
                    OnPropertyChanged("Targarim2");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value of Targavet1 property.
        /// </summary>
        [MaxTextLength(9)]
        [DataMember]
        public string Targavet1
        {
            get
            {
                return _targavet1;
            }
            set
            {
                if (!Equals(value, _targavet1))
                {
                    OnPropertyChanging("Targavet1");
                    _targavet1 = value;
                    OnPropertyChanged("Targavet1");
                }
            }
        }

        /// <summary>
        /// Gets or sets the value of Targavet2 property.
        /// </summary>
        [DataMember]
        [MaxTextLength(9)]
        public string Targavet2
        {
            get
            {
                return _targavet2;
            }
            set
            {
                if (!Equals(value, _targavet2))
                {
                    OnPropertyChanging("Targavet2");
                    _targavet2 = value;
                    OnPropertyChanged("Targavet2");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value of Totcolli property.
        /// </summary>
        [DataMember]
        [WellFormedNumber(10, 3)]
        public decimal? Totcolli
        {
            get
            {
                return _totcolli;
            }
            set
            {
                if (!Equals(value, _totcolli))
                {
                    OnPropertyChanging("Totcolli");
                    _totcolli = value;
                    OnPropertyChanged("Totcolli");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value of Umpeso property.
        /// </summary>
        [MaxTextLength(3)]
        [DataMember]
        public string Umpeso
        {
            get
            {
                return _umpeso;
            }
            set
            {
                if (!Equals(value, _umpeso))
                {
                    OnPropertyChanging("Umpeso");
                    _umpeso = value;
                    OnPropertyChanged("Umpeso");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value of Umvolume property.
        /// </summary>
        [MaxTextLength(3)]
        [DataMember]
        public string Umvolume
        {
            get
            {
                return _umvolume;
            }
            set
            {
                if (!Equals(value, _umvolume))
                {
                    OnPropertyChanging("Umvolume");
                    _umvolume = value;
                    OnPropertyChanged("Umvolume");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value of Vettore1Mg14 property.
        /// </summary>
        [DataMember]
        [MaxTextLength(3)]
        public string Vettore1Mg14
        {
            get
            {
                return _vettore1Mg14;
            }
            set
            {
                if (!Equals(value, _vettore1Mg14))
                {
                    OnPropertyChanging("Vettore1Mg14");
                    _vettore1Mg14 = value;
                    OnPropertyChanged("Vettore1Mg14");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value of Vettore2Mg14 property.
        /// </summary>
        [DataMember]
        [MaxTextLength(3)]
        public string Vettore2Mg14
        {
            get
            {
                return _vettore2Mg14;
            }
            set
            {
                if (!Equals(value, _vettore2Mg14))
                {
                    OnPropertyChanging("Vettore2Mg14");
                    _vettore2Mg14 = value;
                    OnPropertyChanged("Vettore2Mg14");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value of Volume property.
        /// </summary>
        [WellFormedNumber(14, 5)]
        [DataMember]
        public decimal? Volume
        {
            get
            {
                return _volume;
            }
            set
            {
                if (!Equals(value, _volume))
                {
                    OnPropertyChanging("Volume");
                    _volume = value;
                    OnPropertyChanged("Volume");
                }
            }
        }
        
        /// <summary>
        /// The typed view of the key; its values follow this entity and, when attached, the parent.
        /// </summary>
        public DocumentoDatiAccompagnamentoMG.DocumentoDatiAccompagnamentoMGKey CurrentKey
        {
            // The cast holds only as long as both CreateKey overloads return
            // DocumentoDatiAccompagnamentoMGKey.
            get { return (DocumentoDatiAccompagnamentoMG.DocumentoDatiAccompagnamentoMGKey)((IEntityWithKey)this).CurrentKey; }
        }

        /// <summary>
        /// Parent is serialized with the entity. With IsReference, a parent that points back to
        /// this entity does not loop.
        /// </summary>
        [DataMember]
        public DocumentoTestataMG Parent
        {
            // The "as" cast yields null when ParentEntity is some other type, and the key getters
            // then fall back to the local fields.
            get { return ((IEntity)this).ParentEntity as DocumentoTestataMG; }
            internal set
            {
                // Attaching the same parent again raises no events and copies nothing.
                if (!Equals(value, ((IEntity)this).ParentEntity))
                {
                    // Changing is raised before ParentEntity is replaced, so handlers still see
                    // the old parent.
                    OnPropertyChanging("Parent");
                    ((IEntity)this).ParentEntity = value;
                    // Detaching (null) leaves the copied Ditta and NumReg in place.
                    if (value != null)
                    { 
                       // ParentEntity is already assigned here, so these private setters take
                       // their silent branch: they store the field with no events and no key
                       // update. The copies keep the last parent's values, so the getters fall
                       // back to them if Parent is later set to null.
                       this.DittaCg18 = (decimal)this.Parent.GetPropertyValue("Ditta");
                       this.NumregCo99 = (string)this.Parent.GetPropertyValue("NumReg");
                    }
                    OnPropertyChanged("Parent");
                }
            }
        }
        #endregion

        #region Overidded Methods
        public override bool Equals(object obj)
        {
            if (!base.Equals(obj))
                return false;
            // The cast relies on base.Equals having returned false for null and for objects of
            // other types.
            DocumentoDatiAccompagnamentoMG other = (DocumentoDatiAccompagnamentoMG)obj;
            // Compares through the getters, so two attached entities match when their parents
            // report the same Ditta and NumReg, whatever their own fields hold.
            if (!Equals(this.DittaCg18, other.DittaCg18) || !Equals(this.NumregCo99, other.NumregCo99))
                return false;
            // Key equality alone is not enough; this check runs before any extension gets a say.
            if (!this.CustomEqualityEvaluationForAddedItems(other))
                return false;
            ICanExtendEntityEquals<DocumentoDatiAccompagnamentoMG> extendedEntity = this as ICanExtendEntityEquals<DocumentoDatiAccompagnamentoMG>;
            // An extension can only narrow equality, because every earlier check has already
            // passed by this point.
            if(extendedEntity != null)
                return extendedEntity.ExtendEquals(other);
            return true;
        }

        public override int GetHashCode()
        { 
            // Built from the same key values that Equals compares, read through Parent. The hash
            // therefore changes when the entity is attached or the parent's Ditta or NumReg
            // change, so rehash any set or dictionary holding it after such a change.
            int hashcode = DittaCg18.GetHashCode() ^ (NumregCo99 == null ? 0 : NumregCo99.GetHashCode());
            ICanExtendEntityEquals<DocumentoDatiAccompagnamentoMG> extendedEntity = this as ICanExtendEntityEquals<DocumentoDatiAccompagnamentoMG>;
            // XOR in the extension's hash so that entities ExtendEquals treats as equal still
            // share a hash code.
            if (extendedEntity != null)
                hashcode ^= extendedEntity.ExtendGetHashCode();
            return hashcode;
        }

        public static bool operator ==(DocumentoDatiAccompagnamentoMG obj, DocumentoDatiAccompagnamentoMG other)
        {
            // Casting to object avoids calling this operator again. Null equals only null, and a
            // non-null left side defers to Equals.
            if ((object)obj != null)
                return obj.Equals(other);
            else
                return (object)other == null;
        }

        public static bool operator !=(DocumentoDatiAccompagnamentoMG obj, DocumentoDatiAccompagnamentoMG other)
        {
            // Defined through == so the two operators can never disagree.
            return !(obj == other);
        }

        public override IEntityKey CreateKey()
        {
            // Creates an unbound key, whose values live only in its own fields until it has an
            // owner.
            return new DocumentoDatiAccompagnamentoMGKey();
        }

        /// <summary>
        /// Binds the new key to the given entity. Passing an entity of another type throws
        /// InvalidCastException.
        /// </summary>
        public override IEntityKey CreateKey(IEntity currentEntity)
        {
            return new DocumentoDatiAccompagnamentoMGKey((DocumentoDatiAccompagnamentoMG)currentEntity);
        }
        #endregion

        #region Nested Classes
        
        [DataContract(IsReference = true)]
        public class DocumentoDatiAccompagnamentoMGKey : BaseKey
        {
            /// <summary>
            /// Unbound key; its properties use only their own fields.
            /// </summary>
            public DocumentoDatiAccompagnamentoMGKey()
            {
            }
            
            /// <summary>
            /// The key is bound to currentEntity, so its properties read and write through that
            /// entity.
            /// </summary>
            public DocumentoDatiAccompagnamentoMGKey(DocumentoDatiAccompagnamentoMG currentEntity)
                : base(currentEntity)
            {
            }
            
            [DataMember]
            public decimal DittaCg18
            {
                get
                {
                    // A key bound to an entity always reports the entity's current value, which in
                    // turn may come from the parent. An unbound key uses its own field.
                    if(this.EntityOwner != null)
                        return ((DocumentoDatiAccompagnamentoMG)this.EntityOwner).DittaCg18;
                    else
                        return _dittaCg18;
                }
                set
                {
                    // The own field is kept even when bound, so the key still holds a value if it
                    // is detached. The owner's private setter is reachable because this class is
                    // nested.
                    _dittaCg18 = value;
                    if (this.EntityOwner != null)
                        ((DocumentoDatiAccompagnamentoMG)this.EntityOwner).DittaCg18 = value;

                }
            }
            private decimal _dittaCg18;
            
            [DataMember]
            public string NumregCo99
            {
                get
                {
                    // Same delegation as DittaCg18: a bound key reads the entity, and an unbound
                    // key reads its own field.
                    if(this.EntityOwner != null)
                        return ((DocumentoDatiAccompagnamentoMG)this.EntityOwner).NumregCo99;
                    else
                        return _numregCo99;
                }
                set
                {
                    // Same as DittaCg18: keep the own field, then push the value to the owner,
                    // which calls back into this setter without looping.
                    _numregCo99 = value;
                    if (this.EntityOwner != null)
                        ((DocumentoDatiAccompagnamentoMG)this.EntityOwner).NumregCo99 = value;

                }
            }
            private string _numregCo99;
            
        }
        #endregion

        #region Informations Class
        /// <summary>
        /// Represents useful informations about the class DocumentoDatiAccompagnamentoMG.
        /// </summary>
        public static class Informations 
        {
            /// <summary>
            /// Represents the name of entity DocumentoDatiAccompagnamentoMG.
            /// </summary> 
            public const string EntityName ="DocumentoDatiAccompagnamentoMG";
            /// <summary>
            /// Represents the name of entity DocumentoDatiAccompagnamentoMGSet.
            /// </summary> 
            public const string EntitySetName ="DocumentoDatiAccompagnamentoMGSet";
            /// <summary>
            /// Represents property CodAspettoMg99.
            /// </summary> 
            public const string CodAspettoMg99 = "CodAspettoMg99";
            /// <summary>
            /// Represents property CodCautraspMg13.
            /// </summary> 
            public const string CodCautraspMg13 = "CodCautraspMg13";
            /// <summary>
            /// Represents property CodImballoMg95.
            /// </summary> 
            public const string CodImballoMg95 = "CodImballoMg95";
            /// <summary>
            /// Represents property CodPortoMg91.
            /// </summary> 
            public const string CodPortoMg91 = "CodPortoMg91";
            /// <summary>
            /// Represents property CodTipospedMg93.
            /// </summary> 
            public const string CodTipospedMg93 = "CodTipospedMg93";
            /// <summary>
            /// Represents property Datainiztrasp.
            /// </summary> 
            public const string Datainiztrasp = "Datainiztrasp";
            /// <summary>
            /// Represents property Dataritvet1.
            /// </summary> 
            public const string Dataritvet1 = "Dataritvet1";
            /// <summary>
            /// Represents property Dataritvet2.
            /// </summary> 
            public const string Dataritvet2 = "Dataritvet2";
            /// <summary>
            /// Represents property Descaspetto.
            /// </summary> 
            public const string Descaspetto = "Descaspetto";
            /// <summary>
            /// Represents property Descrlettint.
            /// </summary> 
            public const string Descrlettint = "Descrlettint";
            /// <summary>
            /// Represents property DittaCg18.
            /// </summary> 
            public const string DittaCg18 = "DittaCg18";
            /// <summary>
            /// Represents property NumregCo99.
            /// </summary> 
            public const string NumregCo99 = "NumregCo99";
            /// <summary>
            /// Represents property Orainiziotrasp.
            /// </summary> 
            public const string Orainiziotrasp = "Orainiziotrasp";
            /// <summary>
            /// Represents property Oraritvet1.
            /// </summary> 
            public const string Oraritvet1 = "Oraritvet1";
            /// <summary>
            /// Represents property Oraritvet2.
            /// </summary> 
            public const string Oraritvet2 = "Oraritvet2";
            /// <summary>
            /// Represents property Pesolordo.
            /// </summary> 
            public const string Pesolordo = "Pesolordo";
            /// <summary>
            /// Represents property Pesonetto.
            /// </summary> 
            public const string Pesonetto = "Pesonetto";
            /// <summary>
            /// Represents property SpedizMg15.
            /// </summary> 
            public const string SpedizMg15 = "SpedizMg15";
            /// <summary>
            /// Represents property Targarim1.
            /// </summary> 
            public const string Targarim1 = "Targarim1";
            /// <summary>
            /// Represents property Targarim2.
            /// </summary> 
            public const string Targarim2 = "Targarim2";
            /// <summary>
            /// Represents property Targavet1.
            /// </summary> 
            public const string Targavet1 = "Targavet1";
            /// <summary>
            /// Represents property Targavet2.
            /// </summary> 
            public const string Targavet2 = "Targavet2";
            /// <summary>
            /// Represents property Totcolli.
            /// </summary> 
            public const string Totcolli = "Totcolli";
            /// <summary>
            /// Represents property Umpeso.
            /// </summary> 
            public const string Umpeso = "Umpeso";
            /// <summary>
            /// Represents property Umvolume.
            /// </summary> 
            public const string Umvolume = "Umvolume";
            /// <summary>
            /// Represents property Vettore1Mg14.
            /// </summary> 
            public const string Vettore1Mg14 = "Vettore1Mg14";
            /// <summary>
            /// Represents property Vettore2Mg14.
            /// </summary> 
            public const string Vettore2Mg14 = "Vettore2Mg14";
            /// <summary>
            /// Represents property Volume.
            /// </summary> 
            public const string Volume = "Volume";
            /// <summary>
            /// Parent has no entry in DatabaseInformations, because it is a link to the document
            /// and not a column of this table.
            /// </summary>
            public const string Parent = "Parent";
        }
        #endregion

        #region Database Informations Class
        /// <summary>
        /// Represents database information about the class DocumentoDatiAccompagnamentoMG.
        /// </summary>
        public static class DatabaseInformations 
        {
            /// <summary>
            /// Represents database table name for entity DocumentoDatiAccompagnamentoMG.
            /// </summary> 
            public const string TableName = "DO14_DOCDATIACC";
            /// <summary>
            /// Represents database column DO14_CODASPETTO_MG99 for property CodAspettoMg99.
            /// </summary> 
            public const string CodAspettoMg99 = "DO14_CODASPETTO_MG99";
            /// <summary>
            /// Represents database column DO14_CODCAUTRASP_MG13 for property CodCautraspMg13.
            /// </summary> 
            public const string CodCautraspMg13 = "DO14_CODCAUTRASP_MG13";
            /// <summary>
            /// Represents database column DO14_CODIMBALLO_MG95 for property CodImballoMg95.
            /// </summary> 
            public const string CodImballoMg95 = "DO14_CODIMBALLO_MG95";
            /// <summary>
            /// Represents database column DO14_CODPORTO_MG91 for property CodPortoMg91.
            /// </summary> 
            public const string CodPortoMg91 = "DO14_CODPORTO_MG91";
            /// <summary>
            /// Represents database column DO14_CODTIPOSPED_MG93 for property CodTipospedMg93.
            /// </summary> 
            public const string CodTipospedMg93 = "DO14_CODTIPOSPED_MG93";
            /// <summary>
            /// Represents database column DO14_DATAINIZTRASP for property Datainiztrasp.
            /// </summary> 
            public const string Datainiztrasp = "DO14_DATAINIZTRASP";
            /// <summary>
            /// Represents database column DO14_DATARITVET1 for property Dataritvet1.
            /// </summary> 
            public const string Dataritvet1 = "DO14_DATARITVET1";
            /// <summary>
            /// Represents database column DO14_DATARITVET2 for property Dataritvet2.
            /// </summary> 
            public const string Dataritvet2 = "DO14_DATARITVET2";
            /// <summary>
            /// Represents database column DO14_DESCASPETTO for property Descaspetto.
            /// </summary> 
            public const string Descaspetto = "DO14_DESCASPETTO";
            /// <summary>
            /// Represents database column DO14_DESCRLETTINT for property Descrlettint.
            /// </summary> 
            public const string Descrlettint = "DO14_DESCRLETTINT";
            /// <summary>
            /// Represents database column DO14_DITTA_CG18 for property DittaCg18.
            /// </summary> 
            public const string DittaCg18 = "DO14_DITTA_CG18";
            /// <summary>
            /// Represents database column DO14_NUMREG_CO99 for property NumregCo99.
            /// </summary> 
            public const string NumregCo99 = "DO14_NUMREG_CO99";
            /// <summary>
            /// Represents database column DO14_ORAINIZIOTRASP for property Orainiziotrasp.
            /// </summary> 
            public const string Orainiziotrasp = "DO14_ORAINIZIOTRASP";
            /// <summary>
            /// Represents database column DO14_ORARITVET1 for property Oraritvet1.
            /// </summary> 
            public const string Oraritvet1 = "DO14_ORARITVET1";
            /// <summary>
            /// Represents database column DO14_ORARITVET2 for property Oraritvet2.
            /// </summary> 
            public const string Oraritvet2 = "DO14_ORARITVET2";
            /// <summary>
            /// Represents database column DO14_PESOLORDO for property Pesolordo.
            /// </summary> 
            public const string Pesolordo = "DO14_PESOLORDO";
            /// <summary>
            /// Represents database column DO14_PESONETTO for property Pesonetto.
            /// </summary> 
            public const string Pesonetto = "DO14_PESONETTO";
            /// <summary>
            /// Represents database column DO14_SPEDIZ_MG15 for property SpedizMg15.
            /// </summary> 
            public const string SpedizMg15 = "DO14_SPEDIZ_MG15";
            /// <summary>
            /// Represents database column DO14_TARGARIM1 for property Targarim1.
            /// </summary> 
            public const string Targarim1 = "DO14_TARGARIM1";
            /// <summary>
            /// Represents database column DO14_TARGARIM2 for property Targarim2.
            /// </summary> 
            public const string Targarim2 = "DO14_TARGARIM2";
            /// <summary>
            /// Represents database column DO14_TARGAVET1 for property Targavet1.
            /// </summary> 
            public const string Targavet1 = "DO14_TARGAVET1";
            /// <summary>
            /// Represents database column DO14_TARGAVET2 for property Targavet2.
            /// </summary> 
            public const string Targavet2 = "DO14_TARGAVET2";
            /// <summary>
            /// Represents database column DO14_TOTCOLLI for property Totcolli.
            /// </summary> 
            public const string Totcolli = "DO14_TOTCOLLI";
            /// <summary>
            /// Represents database column DO14_UMPESO for property Umpeso.
            /// </summary> 
            public const string Umpeso = "DO14_UMPESO";
            /// <summary>
            /// Represents database column DO14_UMVOLUME for property Umvolume.
            /// </summary> 
            public const string Umvolume = "DO14_UMVOLUME";
            /// <summary>
            /// Represents database column DO14_VETTORE1_MG14 for property Vettore1Mg14.
            /// </summary> 
            public const string Vettore1Mg14 = "DO14_VETTORE1_MG14";
            /// <summary>
            /// Represents database column DO14_VETTORE2_MG14 for property Vettore2Mg14.
            /// </summary> 
            public const string Vettore2Mg14 = "DO14_VETTORE2_MG14";
            /// <summary>
            /// Represents database column DO14_VOLUME for property Volume.
            /// </summary> 
            public const string Volume = "DO14_VOLUME";
        }
        #endregion
    }
}
