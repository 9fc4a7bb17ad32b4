/*
 * Models one row of table CI11_CONTROLLOCONTI, identified by a four-character causale code plus a
 * numeric sign, and carrying ten decimal flags. The ICOntroControl contract reads those flags as
 * booleans. While the row is attached to a CausaleCI parent, its code is read live from the
 * parent's "CodCaus" value rather than from its own field, and attaching a parent copies that
 * value in. The nested key type mirrors the entity's key properties whenever it has an owning
 * entity, and otherwise keeps its own copies. Equality and hashing use only the code and the sign.
 * Above those two values sit base-class checks and an optional extension hook.
 */
namespace SolraDex.Alyante.CI_TabelleModulo
{
    using SolraDex.AlyCE.Shared.Contracts.DomainModel;
    
    /// <summary>
    /// IsReference=true makes the data contract serializer keep object identity, so an instance
    /// reached twice (for example through Parent links) is written once and referenced afterwards.
    /// </summary>
    [System.Runtime.Serialization.DataContractAttribute(IsReference=true)]
    [System.ComponentModel.DataAnnotations.MetadataTypeAttribute(typeof(ControlloContoCI_Validations))]
    public class ControlloContoCI : SolraDex.AlyCE.DomainModel.BaseEntity, SolraDex.AlyCE.Shared.Contracts.DomainModel.IControlloContoContract, SolraDex.AlyCE.DomainModel.IEntityWithTypedKey<ControlloContoCI.ControlloContoCIKey>
    {
        
        /// <summary>
        /// Backing value for CodCausCi03, read only while Parent is null; once a parent is attached
        /// the getter ignores it and asks the parent instead.
        /// </summary>
        private string _codCausCi03;
        
        /// <summary>
        /// The flags are stored as decimals, but the explicit contract properties at the bottom of
        /// the class turn each one into a boolean that is true only when the value is above zero.
        /// </summary>
        private decimal _flgAltritipi;
        
        private decimal _flgCdc;
        
        private decimal _flgColleg;
        
        private decimal _flgCompet;
        
        private decimal _flgLavprog;
        
        private decimal _flgMagaz;
        
        private decimal _flgMarglordi;
        
        private decimal _flgMargnetti;
        
        private decimal _flgRisult;
        
        private decimal _flgTransit;
        
        /// <summary>
        /// Second component of the key, next to the causale code; its setter raises change events
        /// but, unlike CodCausCi03, does not write into CurrentKey.
        /// </summary>
        private decimal _segno;
        
        /// <summary>
        /// Registers ControlloContoCI_Validations as the metadata source for this type, so
        /// TypeDescriptor-based readers see the DataAnnotations declared there as if they were on
        /// this class. It runs once, before the type is first used.
        /// </summary>
        static ControlloContoCI()
        {
            global::System.ComponentModel.TypeDescriptor.AddProviderTransparent(new global::System.ComponentModel.DataAnnotations.AssociatedMetadataTypeTypeDescriptionProvider(typeof(ControlloContoCI), typeof(ControlloContoCI_Validations)), typeof(ControlloContoCI));
        }
        
        public ControlloContoCI()
        {
        }
        
        /// <summary>
        /// First key component, internal to the assembly, mandatory and at most 4 characters long.
        /// </summary>
        [SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
        [System.Runtime.Serialization.DataMemberAttribute()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(4)]
        internal string CodCausCi03
        {
            get
            {
                // With a parent attached the parent's current "CodCaus" wins: if the parent holds
                // "AB" the result is "AB" even when the local field still holds an older code.
                if ((Parent != null))
                {
                    return ((string)(Parent.GetPropertyValue("CodCaus")));
                }
                else
                {
                    return this._codCausCi03;
                }
            }
            private set
            {
                // Events and key synchronisation happen only when the value differs and no parent
                // is attached; under a parent, or with an equal value, the else branch just
                // overwrites the field silently.
                if ((!object.Equals(value, this._codCausCi03) &
                            (Parent == null)))
                {
                    this.OnPropertyChanging("CodCausCi03");
                    // The field is written before the key is touched. If the key pushes the value
                    // back to this entity, that call finds an equal value and ends in the silent
                    // else branch instead of looping.
                    this._codCausCi03 = value;
                    this.CurrentKey.CodCausCi03 = value;
                    this.OnPropertyChanged("CodCausCi03");
                }
                else
                {
                    // This path is taken by the Parent setter's copy of the parent code, so
                    // attaching a parent raises no CodCausCi03 change events.
                    this._codCausCi03 = value;
                }
            }
        }
        
        /// <summary>
        /// The same pattern is shared by all ten flag properties. They are mandatory and
        /// flag-validated, and the setter raises Changing/Changed only on a real change. Because
        /// the check goes through decimal equality, setting 1.0 over a stored 1 counts as no
        /// change, and the stored 1 is kept.
        /// </summary>
        [SolraDex.AlyCE.DomainModel.Validations.FlagAttribute()]
        [SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
        [System.Runtime.Serialization.DataMemberAttribute()]
        public decimal FlgAltritipi
        {
            get
            {
                return this._flgAltritipi;
            }
            set
            {
                if ((!object.Equals(value, this._flgAltritipi) & true))
                {
                    this.OnPropertyChanging("FlgAltritipi");
                    this._flgAltritipi = value;
                    this.OnPropertyChanged("FlgAltritipi");
                }
            }
        }
        
        [SolraDex.AlyCE.DomainModel.Validations.FlagAttribute()]
        [SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
        [System.Runtime.Serialization.DataMemberAttribute()]
        public decimal FlgCdc
        {
            get
            {
                return this._flgCdc;
            }
            set
            {
                if ((!object.Equals(value, this._flgCdc) & true))
                {
                    this.OnPropertyChanging("FlgCdc");
                    this._flgCdc = value;
                    this.OnPropertyChanged("FlgCdc");
                }
            }
        }
        
        [SolraDex.AlyCE.DomainModel.Validations.FlagAttribute()]
        [SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
        [System.Runtime.Serialization.DataMemberAttribute()]
        public decimal FlgColleg
        {
            get
            {
                return this._flgColleg;
            }
            set
            {
                if ((!object.Equals(value, this._flgColleg) & true))
                {
                    this.OnPropertyChanging("FlgColleg");
                    this._flgColleg = value;
                    this.OnPropertyChanged("FlgColleg");
                }
            }
        }
        
        [SolraDex.AlyCE.DomainModel.Validations.FlagAttribute()]
        [SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
        [System.Runtime.Serialization.DataMemberAttribute()]
        public decimal FlgCompet
        {
            get
            {
                return this._flgCompet;
            }
            set
            {
                if ((!object.Equals(value, this._flgCompet) & true))
                {
                    this.OnPropertyChanging("FlgCompet");
                    this._flgCompet = value;
                    this.OnPropertyChanged("FlgCompet");
                }
            }
        }
        
        [SolraDex.AlyCE.DomainModel.Validations.FlagAttribute()]
        [SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
        [System.Runtime.Serialization.DataMemberAttribute()]
        public decimal FlgLavprog
        {
            get
            {
                return this._flgLavprog;
            }
            set
            {
                if ((!object.Equals(value, this._flgLavprog) & true))
                {
                    this.OnPropertyChanging("FlgLavprog");
                    this._flgLavprog = value;
                    this.OnPropertyChanged("FlgLavprog");
                }
            }
        }
        
        [SolraDex.AlyCE.DomainModel.Validations.FlagAttribute()]
        [SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
        [System.Runtime.Serialization.DataMemberAttribute()]
        public decimal FlgMagaz
        {
            get
            {
                return this._flgMagaz;
            }
            set
            {
                if ((!object.Equals(value, this._flgMagaz) & true))
                {
                    this.OnPropertyChanging("FlgMagaz");
                    this._flgMagaz = value;
                    this.OnPropertyChanged("FlgMagaz");
                }
            }
        }
        
        [SolraDex.AlyCE.DomainModel.Validations.FlagAttribute()]
        [SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
        [System.Runtime.Serialization.DataMemberAttribute()]
        public decimal FlgMarglordi
        {
            get
            {
                return this._flgMarglordi;
            }
            set
            {
                if ((!object.Equals(value, this._flgMarglordi) & true))
                {
                    this.OnPropertyChanging("FlgMarglordi");
                    this._flgMarglordi = value;
                    this.OnPropertyChanged("FlgMarglordi");
                }
            }
        }
        
        [SolraDex.AlyCE.DomainModel.Validations.FlagAttribute()]
        [SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
        [System.Runtime.Serialization.DataMemberAttribute()]
        public decimal FlgMargnetti
        {
            get
            {
                return this._flgMargnetti;
            }
            set
            {
                if ((!object.Equals(value, this._flgMargnetti) & true))
                {
                    this.OnPropertyChanging("FlgMargnetti");
                    this._flgMargnetti = value;
                    this.OnPropertyChanged("FlgMargnetti");
                }
            }
        }
        
        [SolraDex.AlyCE.DomainModel.Validations.FlagAttribute()]
        [SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
        [System.Runtime.Serialization.DataMemberAttribute()]
        public decimal FlgRisult
        {
            get
            {
                return this._flgRisult;
            }
            set
            {
                if ((!object.Equals(value, this._flgRisult) & true))
                {
                    this.OnPropertyChanging("FlgRisult");
                    this._flgRisult = value;
                    this.OnPropertyChanged("FlgRisult");
                }
            }
        }
        
        [SolraDex.AlyCE.DomainModel.Validations.FlagAttribute()]
        [SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
        [System.Runtime.Serialization.DataMemberAttribute()]
        public decimal FlgTransit
        {
            get
            {
                return this._flgTransit;
            }
            set
            {
                if ((!object.Equals(value, this._flgTransit) & true))
                {
                    this.OnPropertyChanging("FlgTransit");
                    this._flgTransit = value;
                    this.OnPropertyChanged("FlgTransit");
                }
            }
        }
        
        /// <summary>
        /// Mandatory second key part, checked by WellFormedNumberAttribute(2, 0); the key type
        /// reads it through its owner rather than holding its own copy.
        /// </summary>
        [SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
        [SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(2, 0)]
        [System.Runtime.Serialization.DataMemberAttribute()]
        public decimal Segno
        {
            get
            {
                return this._segno;
            }
            set
            {
                if ((!object.Equals(value, this._segno) & true))
                {
                    this.OnPropertyChanging("Segno");
                    this._segno = value;
                    this.OnPropertyChanged("Segno");
                }
            }
        }
        
        /// <summary>
        /// Parent lives in the base entity's ParentEntity slot; the getter returns null when that
        /// slot holds anything other than a CausaleCI.
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public CausaleCI Parent
        {
            get
            {
                return (((global::SolraDex.AlyCE.DomainModel.IEntity)(this)).ParentEntity as CausaleCI);
            }
            internal set
            {
                if ((!object.Equals(value, ((global::SolraDex.AlyCE.DomainModel.IEntity)(this)).ParentEntity) & true))
                {
                    // Events wrap the whole attach step, so listeners see Parent change before the
                    // copied code is in place and get Changed only after it.
                    this.OnPropertyChanging("Parent");
                    ((global::SolraDex.AlyCE.DomainModel.IEntity)(this)).ParentEntity = value;
                    // Detaching (value null) leaves the last copied code in the field, so
                    // CodCausCi03 keeps returning it once the parent is gone.
                    if ((value != null))
                    {
                        // Parent is already set at this point, so the CodCausCi03 setter takes its
                        // silent branch and only stores the parent's code in the field.
                        this.CodCausCi03 = ((string)(Parent.GetPropertyValue("CodCaus")));
                    }
                    this.OnPropertyChanged("Parent");
                }
            }
        }
        
        /// <summary>
        /// String constants for the entity name, its set name and each property name, for code that
        /// refers to properties by name instead of by member access.
        /// </summary>
        public static class Informations
        {
            
            public const string EntityName = "ControlloContoCI";
            
            public const string EntitySetName = "ControlloContoCISet";
            
            public const string CodCausCi03 = "CodCausCi03";
            
            public const string FlgAltritipi = "FlgAltritipi";
            
            public const string FlgCdc = "FlgCdc";
            
            public const string FlgColleg = "FlgColleg";
            
            public const string FlgCompet = "FlgCompet";
            
            public const string FlgLavprog = "FlgLavprog";
            
            public const string FlgMagaz = "FlgMagaz";
            
            public const string FlgMarglordi = "FlgMarglordi";
            
            public const string FlgMargnetti = "FlgMargnetti";
            
            public const string FlgRisult = "FlgRisult";
            
            public const string FlgTransit = "FlgTransit";
            
            public const string Segno = "Segno";
            
            public const string Parent = "Parent";
        }
        
        /// <summary>
        /// Database table and column names matching the mapped properties; Parent has no column of
        /// its own here.
        /// </summary>
        public static class DatabaseInformations
        {
            
            public const string TableName = "CI11_CONTROLLOCONTI";
            
            public const string CodCausCi03 = "CI11_CODCAUS_CI03";
            
            public const string FlgAltritipi = "CI11_FLGALTRITIPI";

            public const string FlgCdc = "CI11_FLGCDC";

            public const string FlgColleg = "CI11_FLGCOLLEG";

            public const string FlgCompet = "CI11_FLGCOMPET";

            public const string FlgLavprog = "CI11_FLGLAVPROG";
            
            public const string FlgMagaz = "CI11_FLGMAGAZ";

            public const string FlgMarglordi = "CI11_FLGMARGLORDI";

            public const string FlgMargnetti = "CI11_FLGMARGNETTI";

            public const string FlgRisult = "CI11_FLGRISULT";

            public const string FlgTransit = "CI11_FLGTRANSIT";
            
            public const string Segno = "CI11_SEGNO";
        }
        
        /// <summary>
        /// Key made of CodCausCi03 and Segno. When it has an owning entity it forwards reads and
        /// writes to that entity; without one it stores the values itself.
        /// </summary>
        [System.Runtime.Serialization.DataContractAttribute(IsReference=true)]
        public class ControlloContoCIKey : SolraDex.AlyCE.DomainModel.BaseKey
        {
            
            private string _codCausCi03;
            
            private decimal _segno;
            
            public ControlloContoCIKey()
            {
            }
            
            /// <summary>
            /// The owned form passes the entity to the base key, which then supplies the
            /// EntityOwner used by both properties below.
            /// </summary>
            public ControlloContoCIKey(ControlloContoCI currentEntity) : 
                    base(currentEntity)
            {
            }
            
            [System.Runtime.Serialization.DataMemberAttribute()]
            public string CodCausCi03
            {
                // Reads through the owner so the key always reflects the entity's current code,
                // including one obtained from the entity's parent.
                get
                {
                    if ((EntityOwner != null))
                    {
                        return ((ControlloContoCI)(EntityOwner)).CodCausCi03;
                    }
                    else
                    {
                        return this._codCausCi03;
                    }
                }
                // The local copy is always updated, then the value is pushed into the owner, whose
                // setter decides whether to raise events and re-sync the key.
                set
                {
                    this._codCausCi03 = value;
                    if ((EntityOwner != null))
                    {
                        ((ControlloContoCI)(EntityOwner)).CodCausCi03 = value;
                    }
                }
            }
            
            [System.Runtime.Serialization.DataMemberAttribute()]
            public decimal Segno
            {
                get
                {
                    if ((EntityOwner != null))
                    {
                        return ((ControlloContoCI)(EntityOwner)).Segno;
                    }
                    else
                    {
                        return this._segno;
                    }
                }
                // Writing through the owner goes through the entity's Segno setter, so it raises
                // change events there when the value differs.
                set
                {
                    this._segno = value;
                    if ((EntityOwner != null))
                    {
                        ((ControlloContoCI)(EntityOwner)).Segno = value;
                    }
                }
            }
        }
        
        /// <summary>
        /// Base equality must pass first. The cast below is only reached after base.Equals returned
        /// true; an object of another type at that point would throw InvalidCastException.
        /// </summary>
        public override bool Equals(object obj)
        {
            if ((base.Equals(obj) == false))
            {
                return false;
            }
            ControlloContoCI current = ((ControlloContoCI)(obj));
            // Both key parts must match; for example code "AB" with Segno 1 against "AB" with
            // Segno -1 is not equal.
            if ((!object.Equals(this.CodCausCi03, current.CodCausCi03) |
                        !object.Equals(this.Segno, current.Segno)))
            {
                return false;
            }
            // Base-class check for newly added items is applied after the key comparison.
            if ((base.CustomEqualityEvaluationForAddedItems(current) == false))
            {
                return false;
            }
            // If this class also implements ICanExtendEntityEquals, its ExtendEquals has the last
            // word; otherwise matching keys are enough.
            global::SolraDex.AlyCE.DomainModel.ICanExtendEntityEquals<ControlloContoCI> customEqualizableObject = (this as global::SolraDex.AlyCE.DomainModel.ICanExtendEntityEquals<ControlloContoCI>);
            if ((customEqualizableObject == null))
            {
                return true;
            }
            return customEqualizableObject.ExtendEquals(current);
        }
        
        public override int GetHashCode()
        {
            // XOR of the code's hash (0 for a null code) and Segno's hash, so instances that
            // Equals treats as equal by key produce the same value.
            var temphashNameTable = ((this.CodCausCi03 != null) ? this.CodCausCi03.GetHashCode() : 0) ^ this.Segno.GetHashCode();
            var extendableGetHashCode = (this as global::SolraDex.AlyCE.DomainModel.ICanExtendEntityEquals<ControlloContoCI>);
            if ((extendableGetHashCode == null))
            {
                return (temphashNameTable);
            }
            // The extension hash is folded in only when the extension interface is implemented,
            // matching the extra ExtendEquals step in Equals.
            return (temphashNameTable ^ extendableGetHashCode.ExtendGetHashCode());
        }
        
        /// <summary>
        /// Null-safe: two nulls compare equal, null against an instance is unequal, otherwise
        /// Equals decides.
        /// </summary>
        public static bool operator ==(ControlloContoCI obj, ControlloContoCI other)
        {
            if (((object)obj != null))
            {
                return obj.Equals(other);
            }
            return ((object)other == null);
        }
        
        public static bool operator !=(ControlloContoCI obj, ControlloContoCI other)
        {
            return (obj == other == false);
        }
        
        /// <summary>
        /// Returns a key with no owning entity, which keeps its values locally.
        /// </summary>
        public override SolraDex.AlyCE.DomainModel.IEntityKey CreateKey()
        {
            return new ControlloContoCIKey();
        }
        
        /// <summary>
        /// Returns a key bound to the given entity; passing an entity of another type throws on the
        /// cast.
        /// </summary>
        public override SolraDex.AlyCE.DomainModel.IEntityKey CreateKey(SolraDex.AlyCE.DomainModel.IEntity currentEntity)
        {
            return new ControlloContoCIKey(((ControlloContoCI)(currentEntity)));
        }
        
        /// <summary>
        /// Typed view of the key held by the base entity through IEntityWithKey.
        /// </summary>
        public ControlloContoCIKey CurrentKey
        {
            get
            {
                return ((ControlloContoCIKey)(((SolraDex.AlyCE.DomainModel.IEntityWithKey)(this)).CurrentKey));
            }
        }
        
        /// <summary>
        /// Contract view of the flag: 1 gives true, while 0 or a negative value such as -1 gives
        /// false; the same rule applies to every flag below.
        /// </summary>
        bool IControlloContoContract.FlgAltritipi
        {
            get
            {
                return (this.FlgAltritipi > 0);
            }
        }
        
        bool IControlloContoContract.FlgCdc
        {
            get
            {
                return (this.FlgCdc > 0);
            }
        }
        
        bool IControlloContoContract.FlgColleg
        {
            get
            {
                return (this.FlgColleg > 0);
            }
        }
        
        bool IControlloContoContract.FlgCompet
        {
            get
            {
                return (this.FlgCompet > 0);
            }
        }
        
        bool IControlloContoContract.FlgLavprog
        {
            get
            {
                return (this.FlgLavprog > 0);
            }
        }
        
        bool IControlloContoContract.FlgMagaz
        {
            get
            {
                return (this.FlgMagaz > 0);
            }
        }
        
        bool IControlloContoContract.FlgMarglordi
        {
            get
            {
                return (this.FlgMarglordi > 0);
            }
        }
        
        bool IControlloContoContract.FlgMargnetti
        {
            get
            {
                return (this.FlgMargnetti > 0);
            }
        }
        
        bool IControlloContoContract.FlgRisult
        {
            get
            {
                return (this.FlgRisult > 0);
            }
        }
        
        bool IControlloContoContract.FlgTransit
        {
            get
            {
                // Last of the ten boolean conversions; like the others it only reads the decimal
                // property and never writes it.
                return (this.FlgTransit > 0);
            }
        }
    }
}
