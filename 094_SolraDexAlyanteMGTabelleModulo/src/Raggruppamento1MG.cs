/*
 * Defines an entity whose identity is the combination CodRaggrcf1, DittaCg18 and Tipocf,
 * serialized through data contracts and checked through the validation attributes on its
 * properties. Every property setter skips assignments of an equal value and otherwise wraps the
 * change in OnPropertyChanging and OnPropertyChanged. Setting the description also pushes it, with
 * the current Idprov and the fixed IdEntityWithDescriptions, into the child DescrizioneLinguaMGSet
 * through DescrizioniLinguaMGHelper. Equality, hashing and the nested key class all use the same
 * three identity fields. The nested key either stores those fields itself or forwards them to the
 * entity it is bound to.
 */
using System;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;

using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;

namespace SolraDex.Alyante.MG_TabelleModulo
{
    /// <summary>
    /// IsReference makes the data contract serializer write an instance reached more than once in a
    /// graph a single time and refer back to it, instead of duplicating it.
    /// </summary>
    [DataContract(IsReference = true)]
    [MetadataType(typeof(Raggruppamento1MG_Validations))]
    public class Raggruppamento1MG : BaseEntity, IEntityWithTypedKey<Raggruppamento1MG.Raggruppamento1MGKey>
    {
        /// <summary>
        /// The backing fields raise no change events when written directly, as the constructor does
        /// with _idEntityWithDescriptions; only the property setters notify.
        /// </summary>
        private string _codRaggrcf1;
        private string _descraggrcf1;
        private decimal _dittaCg18;
        private System.Nullable<int> _idEntityWithDescriptions;
        private System.Nullable<decimal> _idmediaCg99;
        private int _idprov;
        private decimal _tipocf;
        /// <summary>
        /// This field is null only until the constructor assigns it or the getter first creates it.
        /// </summary>
        private DescrizioneLinguaMGSet _descrizioniLingua;

        /// <summary>
        /// Runs after _descraggrcf1 already holds the new value, including null. It reads Idprov
        /// and IdEntityWithDescriptions at call time, so if the description is set before Idprov on
        /// a fresh instance, the helper receives Idprov 0. Going through the DescrizioniLingua
        /// getter ensures a set exists even if the field were null.
        /// </summary>
        private void PostSet_Descraggrcf1(string value)
        {
            DescrizioniLinguaMGHelper.InsertOrUpdateDescription(this.DescrizioniLingua, value, this.Idprov, this.IdEntityWithDescriptions, true);
        }

        /// <summary>
        /// Registering AssociatedMetadataTypeTypeDescriptionProvider makes TypeDescriptor-based
        /// consumers see the attributes declared on Raggruppamento1MG_Validations as if they were
        /// on this type. Running it in the static constructor does this once, before any instance
        /// is used.
        /// </summary>
        static Raggruppamento1MG()
        {
            System.ComponentModel.TypeDescriptor.AddProviderTransparent(new System.ComponentModel.DataAnnotations.AssociatedMetadataTypeTypeDescriptionProvider(typeof(Raggruppamento1MG), typeof(Raggruppamento1MG_Validations)), typeof(Raggruppamento1MG));
        }

        /// <summary>
        /// The value 1016 goes straight into the field, so no change event fires during
        /// construction. DescrizioniLingua is assigned through its setter so that the new set is
        /// registered with AddChildrenCollection. The field is still null at that point, so nothing
        /// is removed first.
        /// </summary>
        public Raggruppamento1MG() : base()
        { 
            _idEntityWithDescriptions = 1016;
            this.DescrizioniLingua = new DescrizioneLinguaMGSet(this);
        }

        
        [DataMember()]
        [MandatoryAttribute()]
        [MaxTextLength(3)]
        public string CodRaggrcf1
        { 
            get
            {
                return _codRaggrcf1;
            }
            set
            {
                // object.Equals compares values, so assigning an identical string raises no events
                // and marks nothing as changed.
                if (!object.Equals(value, _codRaggrcf1))
                { 
                    // Changing fires while the old value is still stored and Changed fires after
                    // the new one is in place, so listeners can observe both values.
                    OnPropertyChanging("CodRaggrcf1");
                    _codRaggrcf1 = value;
                    OnPropertyChanged("CodRaggrcf1");
                }
            }
        }
        [DataMember()]
        [MaxTextLength(30)]
        public string Descraggrcf1
        { 
            get
            {
                return _descraggrcf1;
            }
            set
            {
                if (!object.Equals(value, _descraggrcf1))
                { 
                    OnPropertyChanging("Descraggrcf1");
                    _descraggrcf1 = value;
                    // The helper runs between the assignment and OnPropertyChanged, so
                    // PropertyChanged listeners for Descraggrcf1 see the language set already
                    // updated.
                    PostSet_Descraggrcf1(value);
                    OnPropertyChanged("Descraggrcf1");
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
                // The decimals are boxed and compared by value, so moving from 1.0m to 1.00m
                // counts as no change. The stored value keeps its old scale and no events fire.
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
            // The private setter leaves this value changeable only from inside the class.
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
                // Changing Idprov does not re-run the description helper. Descriptions already
                // pushed keep the Idprov that was in effect when they were set.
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

        public Raggruppamento1MGKey CurrentKey
        {
            get
            {
                // The `as` cast yields null instead of throwing when the base key is not a
                // Raggruppamento1MGKey.
                return ((IEntityWithKey)this).CurrentKey as Raggruppamento1MGKey;
            }
        }

        [DataMember()]
        [InternalMultipleRelation()]
        public DescrizioneLinguaMGSet DescrizioniLingua
        { 
            get
            {
                // The set is created lazily and registered as a child collection, so the getter
                // never returns null.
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
                    // The old set is detached before the new one is attached, so the base tracks
                    // only the current set.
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
        /// A match requires base.Equals, then the three identity fields, then
        /// CustomEqualityEvaluationForAddedItems, then the optional extension hook. The cast relies
        /// on base.Equals having accepted obj. Descraggrcf1, Idprov and IdmediaCg99 are not
        /// compared. For example, two instances with CodRaggrcf1 "A1", DittaCg18 2 and Tipocf 1 are
        /// equal even if their descriptions differ, provided the later checks pass.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (!base.Equals(obj))
            {   
                return false;
            }

            Raggruppamento1MG templateTyped = (Raggruppamento1MG)obj;

            if (!object.Equals(this.CodRaggrcf1, templateTyped.CodRaggrcf1)
                    || !object.Equals(this.DittaCg18, templateTyped.DittaCg18)
                    || !object.Equals(this.Tipocf, templateTyped.Tipocf))
            {   
                return false;
            }

            if (!this.CustomEqualityEvaluationForAddedItems(templateTyped))
            {   
                return false;
            }

            // If this instance implements ICanExtendEntityEquals, its ExtendEquals has the final
            // say. Otherwise the key fields alone decide.
            ICanExtendEntityEquals<Raggruppamento1MG> templateExtensible = this as ICanExtendEntityEquals<Raggruppamento1MG>;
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
            // XOR of the same three fields used by Equals keeps equal entities on equal hashes. A
            // null CodRaggrcf1 contributes 0. Changing any of these fields changes the hash, so
            // they should stay fixed while the instance sits in a hash-based collection.
            int totalKeyHash = (CodRaggrcf1 == null ? 0 : CodRaggrcf1.GetHashCode())
               ^ DittaCg18.GetHashCode()
               ^ Tipocf.GetHashCode();

            ICanExtendEntityEquals<Raggruppamento1MG> templateExtensible = this as ICanExtendEntityEquals<Raggruppamento1MG>;
            if (templateExtensible == null)
            {   
                return totalKeyHash;
            }

            // The extension hash is folded in only when the extension hook also takes part in
            // Equals.
            return totalKeyHash ^ templateExtensible.ExtendGetHashCode();
        }

        public static bool operator ==(Raggruppamento1MG obj, Raggruppamento1MG other)
        {
            // Two nulls are equal and a null left operand never equals a non-null one. Otherwise
            // Equals decides, and it receives null when only the right operand is null.
            return ((object)obj == null) ? ((object)other == null) : obj.Equals(other);
        }

        public static bool operator !=(Raggruppamento1MG obj, Raggruppamento1MG other)
        {
            return !(obj == other);
        }

        override public IEntityKey CreateKey()
        {
            // The parameterless key is unbound and keeps its values in its own fields.
            return new Raggruppamento1MGKey();
        }

        override public IEntityKey CreateKey(IEntity currentEntity)
        {
            // The cast throws InvalidCastException when currentEntity is not a Raggruppamento1MG.
            return new Raggruppamento1MGKey((Raggruppamento1MG)currentEntity);
        }

        /// <summary>
        /// When EntityOwner is set, reads come from the entity and writes go to both the local
        /// field and the entity. A bound key therefore always reflects the entity's current
        /// identity, and setting a field through the key raises the entity's change events. When
        /// unbound, only the local fields are used.
        /// </summary>
        [DataContract(IsReference = true)]
        public class Raggruppamento1MGKey : BaseKey
        {
            private string _codRaggrcf1;
            private decimal _dittaCg18;
            private decimal _tipocf;
            public Raggruppamento1MGKey() : base() {}
            public Raggruppamento1MGKey(Raggruppamento1MG currentEntity) : base(currentEntity) { }

            [DataMember()]
            public string CodRaggrcf1
            {
                get
                {
                    if (this.EntityOwner != null)
                    {
                        return ((Raggruppamento1MG)this.EntityOwner).CodRaggrcf1;
                    }
                    else
                    {
                        return _codRaggrcf1;
                    }
                }
                set
                {
                    // The local copy is written even while bound, but the getter ignores it as
                    // long as an owner is present.
                    _codRaggrcf1 = value;
                    if (this.EntityOwner != null)
                    {
                        ((Raggruppamento1MG)this.EntityOwner).CodRaggrcf1 = value;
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
                        return ((Raggruppamento1MG)this.EntityOwner).DittaCg18;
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
                        ((Raggruppamento1MG)this.EntityOwner).DittaCg18 = value;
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
                        return ((Raggruppamento1MG)this.EntityOwner).Tipocf;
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
                        ((Raggruppamento1MG)this.EntityOwner).Tipocf = value;
                    }
                }
            }
        }

        /// <summary>
        /// Table and column names as constants, for code that builds or maps database access by
        /// name. IdEntityWithDescriptions and DescrizioniLingua have no column constant here.
        /// </summary>
        public static class DatabaseInformations
        { 
            public const string TableName = "MG31_RAGGRCF1";

            public const string CodRaggrcf1 = "MG31_CODRAGGRCF1";
    
            public const string Descraggrcf1 = "MG31_DESCRAGGRCF1";
    
            public const string DittaCg18 = "MG31_DITTA_CG18";
    
            public const string IdmediaCg99 = "MG31_IDMEDIA_CG99";
    
            public const string Idprov = "MG31_IDPROV";
   
            public const string Tipocf = "MG31_TIPOCF";
        }      

        /// <summary>
        /// These strings match the property and entity names and must be updated by hand if a
        /// property is renamed.
        /// </summary>
        public static class Informations
        {
            public const string EntityName = "Raggruppamento1MG";
            public const string EntitySetName = "Raggruppamento1MGSet";
            public const string CodRaggrcf1 = "CodRaggrcf1";
            public const string Descraggrcf1 = "Descraggrcf1";
            public const string DittaCg18 = "DittaCg18";
            public const string IdEntityWithDescriptions = "IdEntityWithDescriptions";
            public const string IdmediaCg99 = "IdmediaCg99";
            public const string Idprov = "Idprov";
            public const string Tipocf = "Tipocf";
            public const string DescrizioniLingua = "DescrizioniLingua";
        }
      
    }
}
