/*
 * Defines an entity with the same layout and behavior as Raggruppamento1MG, using CodRaggrcf2,
 * Descraggrcf2, the MG32 table and the fixed value 1017. Its identity is CodRaggrcf2, DittaCg18
 * and Tipocf, and that trio drives Equals, GetHashCode and the nested key. Property setters notify
 * only on real changes. The description setter pushes the new text into the child
 * DescrizioneLinguaMGSet through DescrizioniLinguaMGHelper, using whatever Idprov holds at that
 * moment. The nested key forwards reads and writes to its owning entity when bound and uses its
 * own fields when not.
 */
using System;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;

using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;

namespace SolraDex.Alyante.MG_TabelleModulo
{
    /// <summary>
    /// With IsReference, an instance that appears several times in a serialized graph is emitted
    /// once and then referenced.
    /// </summary>
    [DataContract(IsReference = true)]
    [MetadataType(typeof(Raggruppamento2MG_Validations))]
    public class Raggruppamento2MG : BaseEntity, IEntityWithTypedKey<Raggruppamento2MG.Raggruppamento2MGKey>
    {
        /// <summary>
        /// Writing these fields directly bypasses change notification; the setters are the only
        /// notifying path.
        /// </summary>
        private string _codRaggrcf2;
        private string _descraggrcf2;
        private decimal _dittaCg18;
        private System.Nullable<int> _idEntityWithDescriptions;
        private System.Nullable<decimal> _idmediaCg99;
        private int _idprov;
        private decimal _tipocf;
        /// <summary>
        /// This field becomes non-null in the constructor or on first access through the getter.
        /// </summary>
        private DescrizioneLinguaMGSet _descrizioniLingua;

        /// <summary>
        /// Called with the already-stored new value, which may be null. The current Idprov and
        /// IdEntityWithDescriptions are captured at this moment, so assigning Idprov afterwards
        /// does not reach descriptions already passed to the helper.
        /// </summary>
        private void PostSet_Descraggrcf2(string value)
        {
            DescrizioniLinguaMGHelper.InsertOrUpdateDescription(this.DescrizioniLingua, value, this.Idprov, this.IdEntityWithDescriptions, true);
        }

        /// <summary>
        /// The provider attaches the attributes of Raggruppamento2MG_Validations to this type for
        /// TypeDescriptor-based validation and binding. The static constructor guarantees this is
        /// registered once, before first use.
        /// </summary>
        static Raggruppamento2MG()
        {
            System.ComponentModel.TypeDescriptor.AddProviderTransparent(new System.ComponentModel.DataAnnotations.AssociatedMetadataTypeTypeDescriptionProvider(typeof(Raggruppamento2MG), typeof(Raggruppamento2MG_Validations)), typeof(Raggruppamento2MG));
        }

        /// <summary>
        /// 1017 is written to the field, so no event is raised. The setter path for
        /// DescrizioniLingua registers the set as a child collection, and no removal happens
        /// because the field starts null.
        /// </summary>
        public Raggruppamento2MG() : base()
        { 
            _idEntityWithDescriptions = 1017;
            this.DescrizioniLingua = new DescrizioneLinguaMGSet(this);
        }

        
        [DataMember()]
        [MandatoryAttribute()]
        [MaxTextLength(3)]
        public string CodRaggrcf2
        { 
            get
            {
                return _codRaggrcf2;
            }
            set
            {
                // object.Equals compares strings by value, so re-assigning the same code fires
                // nothing.
                if (!object.Equals(value, _codRaggrcf2))
                { 
                    // Listeners get Changing with the old value still stored and Changed after the
                    // update.
                    OnPropertyChanging("CodRaggrcf2");
                    _codRaggrcf2 = value;
                    OnPropertyChanged("CodRaggrcf2");
                }
            }
        }
        [DataMember()]
        [MaxTextLength(30)]
        public string Descraggrcf2
        { 
            get
            {
                return _descraggrcf2;
            }
            set
            {
                if (!object.Equals(value, _descraggrcf2))
                { 
                    OnPropertyChanging("Descraggrcf2");
                    _descraggrcf2 = value;
                    // Placing the helper before OnPropertyChanged means Descraggrcf2 listeners run
                    // after the language set is updated.
                    PostSet_Descraggrcf2(value);
                    OnPropertyChanged("Descraggrcf2");
                }
            }
        }
        [DataMember()]
        [MandatoryAttribute()]
        [WellFormedNumber(5, 0)]
        public decimal DittaCg18
        { 
            get
            {
                return _dittaCg18;
            }
            set
            {
                // Boxed decimals compare by numeric value, so 5m and 5.00m are treated as equal.
                // The old scale is kept and no events fire.
                if (!object.Equals(value, _dittaCg18))
                { 
                    OnPropertyChanging("DittaCg18");
                    _dittaCg18 = value;
                    OnPropertyChanged("DittaCg18");
                }
            }
        }
        [DataMember()]
        public System.Nullable<int> IdEntityWithDescriptions
        { 
            get
            {
                return _idEntityWithDescriptions;
            }
            // Only members of this class can change this value through the setter.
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
        [DataMember()]
        [WellFormedNumber(12, 0)]
        public System.Nullable<decimal> IdmediaCg99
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
        [DataMember()]
        [MandatoryAttribute()]
        [WellFormedNumber(10, 0)]
        public int Idprov
        { 
            get
            {
                return _idprov;
            }
            set
            {
                // A new Idprov is not propagated to existing descriptions, because only the
                // description setter calls the helper.
                if (!object.Equals(value, _idprov))
                { 
                    OnPropertyChanging("Idprov");
                    _idprov = value;
                    OnPropertyChanged("Idprov");
                }
            }
        }
        [DataMember()]
        [MandatoryAttribute()]
        [WellFormedNumber(1, 0)]
        public decimal Tipocf
        {
            get
            {
                return _tipocf;
            }
            set
            {
                if (!object.Equals(value, _tipocf))
                {
                    OnPropertyChanging("Tipocf");
                    _tipocf = value;
                    OnPropertyChanged("Tipocf");
                }
            }
        }

        public Raggruppamento2MGKey CurrentKey
        {
            get
            {
                // Returns null rather than throwing if the base key is of another type.
                return ((IEntityWithKey)this).CurrentKey as Raggruppamento2MGKey;
            }
        }

        [DataMember()]
        [InternalMultipleRelation()]
        public DescrizioneLinguaMGSet DescrizioniLingua
        { 
            get
            {
                // Lazy creation plus registration means callers always receive a registered set.
                if (_descrizioniLingua == null)
                {
                    _descrizioniLingua = new DescrizioneLinguaMGSet(this);
                    base.AddChildrenCollection(_descrizioniLingua);
                }
                return _descrizioniLingua;
            }
            internal set
            {
                if (!object.Equals(value, _descrizioniLingua))
                { 
                    OnPropertyChanging("DescrizioniLingua");
                    // Unregistering the previous set first keeps exactly one set tracked by the
                    // base entity.
                    if (_descrizioniLingua != null)
                    { 
                        base.RemoveChildrenCollection(_descrizioniLingua);
                    }
                    _descrizioniLingua = value;
                    base.AddChildrenCollection(_descrizioniLingua);
                    OnPropertyChanged("DescrizioniLingua");
                }
            }
        }

        /// <summary>
        /// The order is base.Equals, the identity trio, CustomEqualityEvaluationForAddedItems, then
        /// ExtendEquals if the instance implements the hook. The cast assumes base.Equals accepted
        /// obj. Descraggrcf2, Idprov and IdmediaCg99 play no part: instances with CodRaggrcf2 "B",
        /// DittaCg18 1 and Tipocf 2 match even if their Idprov differs.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (!base.Equals(obj))
            {   
                return false;
            }

            Raggruppamento2MG templateTyped = (Raggruppamento2MG)obj;

            if (!object.Equals(this.CodRaggrcf2, templateTyped.CodRaggrcf2)
                    || !object.Equals(this.DittaCg18, templateTyped.DittaCg18)
                    || !object.Equals(this.Tipocf, templateTyped.Tipocf))
            {   
                return false;
            }

            if (!this.CustomEqualityEvaluationForAddedItems(templateTyped))
            {   
                return false;
            }

            // Without ICanExtendEntityEquals the result rests on the key fields and the base
            // checks alone.
            ICanExtendEntityEquals<Raggruppamento2MG> templateExtensible = this as ICanExtendEntityEquals<Raggruppamento2MG>;
            if (templateExtensible == null)
            {   
                return true;
            }
            else
            {   
                return templateExtensible.ExtendEquals(templateTyped);
            }
        }

        public override int GetHashCode()
        {
            // The hash XORs exactly the fields Equals compares, so equal instances hash alike. A
            // null code adds 0. Editing these fields while the instance is stored in a hashed
            // collection moves its hash.
            int totalKeyHash = (CodRaggrcf2 == null ? 0 : CodRaggrcf2.GetHashCode())
               ^ DittaCg18.GetHashCode()
               ^ Tipocf.GetHashCode();

            ICanExtendEntityEquals<Raggruppamento2MG> templateExtensible = this as ICanExtendEntityEquals<Raggruppamento2MG>;
            if (templateExtensible == null)
            {   
                return totalKeyHash;
            }

            // The extension hash mirrors ExtendEquals, so an extended equality still keeps equal
            // instances on equal hashes.
            return totalKeyHash ^ templateExtensible.ExtendGetHashCode();
        }

        public static bool operator ==(Raggruppamento2MG obj, Raggruppamento2MG other)
        {
            // Null equals only null. A non-null left operand defers to Equals, which receives null
            // when the right operand is null.
            return ((object)obj == null) ? ((object)other == null) : obj.Equals(other);
        }

        public static bool operator !=(Raggruppamento2MG obj, Raggruppamento2MG other)
        {
            return !(obj == other);
        }

        override public IEntityKey CreateKey()
        {
            // Creates an unbound key that keeps its values in its own fields.
            return new Raggruppamento2MGKey();
        }

        override public IEntityKey CreateKey(IEntity currentEntity)
        {
            // Throws InvalidCastException if currentEntity is not a Raggruppamento2MG.
            return new Raggruppamento2MGKey((Raggruppamento2MG)currentEntity);
        }

        /// <summary>
        /// A bound key is a view over its owner: getters read the entity and setters write the
        /// local field and the entity, so the entity raises its usual change events. Without an
        /// owner the key behaves as a plain holder of the three values.
        /// </summary>
        [DataContract(IsReference = true)]
        public class Raggruppamento2MGKey : BaseKey
        {
            private string _codRaggrcf2;
            private decimal _dittaCg18;
            private decimal _tipocf;
            public Raggruppamento2MGKey() : base() {}
            public Raggruppamento2MGKey(Raggruppamento2MG currentEntity) : base(currentEntity) { }

            [DataMember()]
            public string CodRaggrcf2
            {
                get
                {
                    if (this.EntityOwner != null)
                    {
                        return ((Raggruppamento2MG)this.EntityOwner).CodRaggrcf2;
                    }
                    else
                    {
                        return _codRaggrcf2;
                    }
                }
                set
                {
                    // Assigned before forwarding, yet while an owner exists the getter reads the
                    // entity and not this field.
                    _codRaggrcf2 = value;
                    if (this.EntityOwner != null)
                    {
                        ((Raggruppamento2MG)this.EntityOwner).CodRaggrcf2 = value;
                    }
                }
            }
            [DataMember()]
            public decimal DittaCg18
            {
                get
                {
                    if (this.EntityOwner != null)
                    {
                        return ((Raggruppamento2MG)this.EntityOwner).DittaCg18;
                    }
                    else
                    {
                        return _dittaCg18;
                    }
                }
                set
                {
                    _dittaCg18 = value;
                    if (this.EntityOwner != null)
                    {
                        ((Raggruppamento2MG)this.EntityOwner).DittaCg18 = value;
                    }
                }
            }
            [DataMember()]
            public decimal Tipocf
            {
                get
                {
                    if (this.EntityOwner != null)
                    {
                        return ((Raggruppamento2MG)this.EntityOwner).Tipocf;
                    }
                    else
                    {
                        return _tipocf;
                    }
                }
                set
                {
                    _tipocf = value;
                    if (this.EntityOwner != null)
                    {
                        ((Raggruppamento2MG)this.EntityOwner).Tipocf = value;
                    }
                }
            }
        }

        /// <summary>
        /// Database table and column names for this entity. IdEntityWithDescriptions and
        /// DescrizioniLingua have no entry here.
        /// </summary>
        public static class DatabaseInformations
        { 
            public const string TableName = "MG32_RAGGRCF2";

            public const string CodRaggrcf2 = "MG32_CODRAGGRCF2";
    
            public const string Descraggrcf2 = "MG32_DESCRAGGRCF2";
    
            public const string DittaCg18 = "MG32_DITTA_CG18";
    
            public const string IdmediaCg99 = "MG32_IDMEDIA_CG99";
    
            public const string Idprov = "MG32_IDPROV";
   
            public const string Tipocf = "MG32_TIPOCF";
        }      

        /// <summary>
        /// The entity, set and property names as string constants. They must track the property
        /// names when members are renamed.
        /// </summary>
        public static class Informations
        {
            public const string EntityName = "Raggruppamento2MG";
            public const string EntitySetName = "Raggruppamento2MGSet";
            public const string CodRaggrcf2 = "CodRaggrcf2";
            public const string Descraggrcf2 = "Descraggrcf2";
            public const string DittaCg18 = "DittaCg18";
            public const string IdEntityWithDescriptions = "IdEntityWithDescriptions";
            public const string IdmediaCg99 = "IdmediaCg99";
            public const string Idprov = "Idprov";
            public const string Tipocf = "Tipocf";
            public const string DescrizioniLingua = "DescrizioniLingua";
        }
      
    }
}
