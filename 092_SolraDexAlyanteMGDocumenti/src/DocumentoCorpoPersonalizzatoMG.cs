/*
 * Holds one record of extra values linked to a DocumentoCorpoMG row: twelve text values, six
 * optional dates, four values marked [Flag], two IndPers values, twelve optional Numpers decimals
 * and one IdmediaCg99 number. Four values form its identity. DittaCg18, NumregCo99 and ProgRiga
 * are read live from the parent while one is attached, and are copied into local fields at the
 * moment it is attached. Prog belongs to the record itself and starts at 1. The plain setters
 * notify only on a real change, the nested key type reads and writes through its owning entity,
 * equality and hashing use the four key values, and two constant classes give each property's
 * column name and name string.
 */
namespace SolraDex.Alyante.MG_Documenti
{
    using SolraDex.AlyCE.DomainModel;
    using System;
    using System.CodeDom.Compiler;
    using System.ComponentModel;
    using System.ComponentModel.DataAnnotations;
    using SolraDex.AlyCE.DomainModel.Validations;
    using System.Runtime.Serialization;
    using SolraDex.Alyante.MG_TabelleModulo;
    using SolraDex.Alyante.CO_TabelleModulo;
    
    
    /// <summary>
    /// DocumentoCorpoPersonalizzatoMG
    /// </summary>
    [DataContract(IsReference=true)]
    [MetadataType(typeof(DocumentoCorpoPersonalizzatoMG_Validations))]
    public class DocumentoCorpoPersonalizzatoMG : BaseEntity, IEntityWithTypedKey<DocumentoCorpoPersonalizzatoMG.DocumentoCorpoPersonalizzatoMGKey>
    {
        /// <summary>
        /// Backing fields for the twelve text properties. Each is read and written only through its
        /// property, so assigning one directly would skip the change notifications.
        /// </summary>
        private string _alfpers1;
        private string _alfpers10;
        private string _alfpers11;
        private string _alfpers12;
        private string _alfpers2;
        private string _alfpers3;
        private string _alfpers4;
        private string _alfpers5;
        private string _alfpers6;
        private string _alfpers7;
        private string _alfpers8;
        private string _alfpers9;
        /// <summary>
        /// Nullable date fields, where null means no value was set. Assigning null again raises no
        /// notification, because object.Equals treats two nulls as equal.
        /// </summary>
        private System.Nullable<System.DateTime> _datapers1;
        private System.Nullable<System.DateTime> _datapers2;
        private System.Nullable<System.DateTime> _datapers3;
        private System.Nullable<System.DateTime> _datapers4;
        private System.Nullable<System.DateTime> _datapers5;
        private System.Nullable<System.DateTime> _datapers6;
        /// <summary>
        /// Backing value for DittaCg18, returned only while no parent is attached. The Parent
        /// setter still copies the parent's value here, so it survives a later detach.
        /// </summary>
        private decimal _dittaCg18;
        /// <summary>
        /// FlgPers and IndPers fields are nullable decimals, so an unset value stays distinct from
        /// zero.
        /// </summary>
        private System.Nullable<decimal> _flgPers1;
        private System.Nullable<decimal> _flgPers2;
        private System.Nullable<decimal> _flgPers3;
        private System.Nullable<decimal> _flgPers4;
        private System.Nullable<decimal> _idmediaCg99;
        private System.Nullable<decimal> _indPers1;
        private System.Nullable<decimal> _indPers2;
        /// <summary>
        /// Numpers1 to Numpers12 take no part in Equals or GetHashCode, unlike the key fields.
        /// </summary>
        private System.Nullable<decimal> _numpers1;
        private System.Nullable<decimal> _numpers10;
        private System.Nullable<decimal> _numpers11;
        private System.Nullable<decimal> _numpers12;
        private System.Nullable<decimal> _numpers2;
        private System.Nullable<decimal> _numpers3;
        private System.Nullable<decimal> _numpers4;
        private System.Nullable<decimal> _numpers5;
        private System.Nullable<decimal> _numpers6;
        private System.Nullable<decimal> _numpers7;
        private System.Nullable<decimal> _numpers8;
        private System.Nullable<decimal> _numpers9;
        /// <summary>
        /// Backing value for NumregCo99, with the same parent-first rule as _dittaCg18.
        /// </summary>
        private string _numregCo99;
        /// <summary>
        /// The only key part not taken from the parent; the constructor gives it 1.
        /// </summary>
        private decimal _prog;
        /// <summary>
        /// Backing value for ProgRiga, consulted only when no parent is attached.
        /// </summary>
        private decimal _progRiga;
        
        /// <summary>
        /// Registers DocumentoCorpoPersonalizzatoMG_Validations as a metadata source for this type
        /// with TypeDescriptor. Attributes declared there then appear on this class's properties
        /// for code that reads them through TypeDescriptor, which does not follow the MetadataType
        /// attribute by itself. A static constructor runs once, before the first instance or static
        /// member is used.
        /// </summary>
        static DocumentoCorpoPersonalizzatoMG()
        {
            TypeDescriptor.AddProviderTransparent(
                new AssociatedMetadataTypeTypeDescriptionProvider(typeof(DocumentoCorpoPersonalizzatoMG), typeof(DocumentoCorpoPersonalizzatoMG_Validations)), typeof(DocumentoCorpoPersonalizzatoMG));
        }

        /// <summary>
        /// Assigns the field directly rather than through Prog, so a new instance starts with Prog
        /// 1 without raising any change notification.
        /// </summary>
        public DocumentoCorpoPersonalizzatoMG()
        {
            this._prog = 1m;
        }

        /// <summary>
        /// Each plain property follows one pattern. The setter compares with object.Equals and,
        /// only on a real change, raises OnPropertyChanging, stores the value, then raises
        /// OnPropertyChanged, so listeners see the old value in the first call and the new one in
        /// the second. Setting "A" over "A", or null over null, raises nothing. This property
        /// declares 480 as its length limit, the largest of the text properties.
        /// </summary>
        [DataMember]
        [MaxTextLength(480)]
        public string Alfpers1
        {
            get
            {
                return this._alfpers1;
            }
            set
            {
                if (!object.Equals(value, this._alfpers1))
                {
                    this.OnPropertyChanging("Alfpers1");
                    this._alfpers1 = value;
                    this.OnPropertyChanged("Alfpers1");
                }
            }
        }

        /// <summary>
        /// Alfpers5 through Alfpers12 declare a limit of 72, half of the 144 declared on Alfpers2
        /// to Alfpers4.
        /// </summary>
        [DataMember]
        [MaxTextLength(72)]
        public string Alfpers10
        {
            get
            {
                return this._alfpers10;
            }
            set
            {
                // object.Equals on two strings compares their characters ordinally, so a value
                // that differs only in letter case counts as a change and raises both
                // notifications.
                if (!object.Equals(value, this._alfpers10))
                {
                    this.OnPropertyChanging("Alfpers10");
                    this._alfpers10 = value;
                    this.OnPropertyChanged("Alfpers10");
                }
            }
        }

        [DataMember]
        [MaxTextLength(72)]
        public string Alfpers11
        {
            get
            {
                return this._alfpers11;
            }
            set
            {
                if (!object.Equals(value, this._alfpers11))
                {
                    this.OnPropertyChanging("Alfpers11");
                    this._alfpers11 = value;
                    this.OnPropertyChanged("Alfpers11");
                }
            }
        }

        [DataMember]
        [MaxTextLength(72)]
        public string Alfpers12
        {
            get
            {
                return this._alfpers12;
            }
            set
            {
                if (!object.Equals(value, this._alfpers12))
                {
                    this.OnPropertyChanging("Alfpers12");
                    this._alfpers12 = value;
                    this.OnPropertyChanged("Alfpers12");
                }
            }
        }

        /// <summary>
        /// Alfpers2 to Alfpers4 share the 144 limit; only Alfpers1 allows more.
        /// </summary>
        [DataMember]
        [MaxTextLength(144)]
        public string Alfpers2
        {
            get
            {
                return this._alfpers2;
            }
            set
            {
                if (!object.Equals(value, this._alfpers2))
                {
                    this.OnPropertyChanging("Alfpers2");
                    this._alfpers2 = value;
                    this.OnPropertyChanged("Alfpers2");
                }
            }
        }

        [DataMember]
        [MaxTextLength(144)]
        public string Alfpers3
        {
            get
            {
                return this._alfpers3;
            }
            set
            {
                if (!object.Equals(value, this._alfpers3))
                {
                    this.OnPropertyChanging("Alfpers3");
                    this._alfpers3 = value;
                    this.OnPropertyChanged("Alfpers3");
                }
            }
        }

        [DataMember]
        [MaxTextLength(144)]
        public string Alfpers4
        {
            get
            {
                return this._alfpers4;
            }
            set
            {
                if (!object.Equals(value, this._alfpers4))
                {
                    this.OnPropertyChanging("Alfpers4");
                    this._alfpers4 = value;
                    this.OnPropertyChanged("Alfpers4");
                }
            }
        }

        [DataMember]
        [MaxTextLength(72)]
        public string Alfpers5
        {
            get
            {
                return this._alfpers5;
            }
            set
            {
                if (!object.Equals(value, this._alfpers5))
                {
                    this.OnPropertyChanging("Alfpers5");
                    this._alfpers5 = value;
                    this.OnPropertyChanged("Alfpers5");
                }
            }
        }

        [DataMember]
        [MaxTextLength(72)]
        public string Alfpers6
        {
            get
            {
                return this._alfpers6;
            }
            set
            {
                if (!object.Equals(value, this._alfpers6))
                {
                    this.OnPropertyChanging("Alfpers6");
                    this._alfpers6 = value;
                    this.OnPropertyChanged("Alfpers6");
                }
            }
        }

        [DataMember]
        [MaxTextLength(72)]
        public string Alfpers7
        {
            get
            {
                return this._alfpers7;
            }
            set
            {
                if (!object.Equals(value, this._alfpers7))
                {
                    this.OnPropertyChanging("Alfpers7");
                    this._alfpers7 = value;
                    this.OnPropertyChanged("Alfpers7");
                }
            }
        }

        [DataMember]
        [MaxTextLength(72)]
        public string Alfpers8
        {
            get
            {
                return this._alfpers8;
            }
            set
            {
                if (!object.Equals(value, this._alfpers8))
                {
                    this.OnPropertyChanging("Alfpers8");
                    this._alfpers8 = value;
                    this.OnPropertyChanged("Alfpers8");
                }
            }
        }

        [DataMember]
        [MaxTextLength(72)]
        public string Alfpers9
        {
            get
            {
                return this._alfpers9;
            }
            set
            {
                if (!object.Equals(value, this._alfpers9))
                {
                    this.OnPropertyChanging("Alfpers9");
                    this._alfpers9 = value;
                    this.OnPropertyChanged("Alfpers9");
                }
            }
        }

        /// <summary>
        /// The date properties carry no format or range attribute, unlike the numeric ones.
        /// </summary>
        [DataMember]
        public System.Nullable<System.DateTime> Datapers1
        {
            get
            {
                return this._datapers1;
            }
            set
            {
                // The nullable date is boxed to a DateTime, whose equality compares ticks only.
                // Assigning the same instant with a different DateTimeKind is therefore not a
                // change and raises no notification.
                if (!object.Equals(value, this._datapers1))
                {
                    this.OnPropertyChanging("Datapers1");
                    this._datapers1 = value;
                    this.OnPropertyChanged("Datapers1");
                }
            }
        }

        [DataMember]
        public System.Nullable<System.DateTime> Datapers2
        {
            get
            {
                return this._datapers2;
            }
            set
            {
                if (!object.Equals(value, this._datapers2))
                {
                    this.OnPropertyChanging("Datapers2");
                    this._datapers2 = value;
                    this.OnPropertyChanged("Datapers2");
                }
            }
        }

        [DataMember]
        public System.Nullable<System.DateTime> Datapers3
        {
            get
            {
                return this._datapers3;
            }
            set
            {
                if (!object.Equals(value, this._datapers3))
                {
                    this.OnPropertyChanging("Datapers3");
                    this._datapers3 = value;
                    this.OnPropertyChanged("Datapers3");
                }
            }
        }

        [DataMember]
        public System.Nullable<System.DateTime> Datapers4
        {
            get
            {
                return this._datapers4;
            }
            set
            {
                if (!object.Equals(value, this._datapers4))
                {
                    this.OnPropertyChanging("Datapers4");
                    this._datapers4 = value;
                    this.OnPropertyChanged("Datapers4");
                }
            }
        }

        [DataMember]
        public System.Nullable<System.DateTime> Datapers5
        {
            get
            {
                return this._datapers5;
            }
            set
            {
                if (!object.Equals(value, this._datapers5))
                {
                    this.OnPropertyChanging("Datapers5");
                    this._datapers5 = value;
                    this.OnPropertyChanged("Datapers5");
                }
            }
        }

        [DataMember]
        public System.Nullable<System.DateTime> Datapers6
        {
            get
            {
                return this._datapers6;
            }
            set
            {
                if (!object.Equals(value, this._datapers6))
                {
                    this.OnPropertyChanging("Datapers6");
                    this._datapers6 = value;
                    this.OnPropertyChanged("Datapers6");
                }
            }
        }

        /// <summary>
        /// Key part that mirrors the parent's "Ditta" value. With a parent attached, the getter
        /// reads that value through GetPropertyValue on every call, and the unboxing cast requires
        /// it to be a decimal. Without a parent, it returns the local field. The setter is private,
        /// so only this class and its nested key can change the value.
        /// </summary>
        [DataMember]
        [Mandatory]
        [WellFormedNumber(5, 0)]
        internal decimal DittaCg18
        {
            get
            {
                if ((this.Parent != null))
                {
                    return (decimal)this.Parent.GetPropertyValue("Ditta");
                }
                return this._dittaCg18;
            }
            private set
            {
                // The notifying branch runs only when the value changes and no parent is attached.
                // With a parent attached, the getter keeps returning the parent's value, so the
                // assignment is stored silently below.
                if (!object.Equals(value, this._dittaCg18) && (this.Parent == null))
                {
                    this.OnPropertyChanging("DittaCg18");
                    // The field is stored before the key is updated. The key's setter writes the
                    // value back to its owner entity, and when that owner is this entity the write
                    // finds the field already equal, takes the silent branch and stops. Updating
                    // the key first would re-enter this branch and recurse without end.
                    this._dittaCg18 = value;
                    this.CurrentKey.DittaCg18 = value;
                    this.OnPropertyChanged("DittaCg18");
                    return;
                }
                // Reached on an unchanged value or while a parent is attached. The field is
                // overwritten without a notification or a key update, which is how the Parent
                // setter records a snapshot of the parent's values.
                this._dittaCg18 = value;
            }
        }

        /// <summary>
        /// The four FlgPers values are marked [Flag] but stored as nullable decimals; the setters
        /// do not restrict them to any set of values.
        /// </summary>
        [DataMember]
        [Flag]
        public System.Nullable<decimal> FlgPers1
        {
            get
            {
                return this._flgPers1;
            }
            set
            {
                if (!object.Equals(value, this._flgPers1))
                {
                    this.OnPropertyChanging("FlgPers1");
                    this._flgPers1 = value;
                    this.OnPropertyChanged("FlgPers1");
                }
            }
        }

        [DataMember]
        [Flag]
        public System.Nullable<decimal> FlgPers2
        {
            get
            {
                return this._flgPers2;
            }
            set
            {
                if (!object.Equals(value, this._flgPers2))
                {
                    this.OnPropertyChanging("FlgPers2");
                    this._flgPers2 = value;
                    this.OnPropertyChanged("FlgPers2");
                }
            }
        }

        [DataMember]
        [Flag]
        public System.Nullable<decimal> FlgPers3
        {
            get
            {
                return this._flgPers3;
            }
            set
            {
                if (!object.Equals(value, this._flgPers3))
                {
                    this.OnPropertyChanging("FlgPers3");
                    this._flgPers3 = value;
                    this.OnPropertyChanged("FlgPers3");
                }
            }
        }

        [DataMember]
        [Flag]
        public System.Nullable<decimal> FlgPers4
        {
            get
            {
                return this._flgPers4;
            }
            set
            {
                if (!object.Equals(value, this._flgPers4))
                {
                    this.OnPropertyChanging("FlgPers4");
                    this._flgPers4 = value;
                    this.OnPropertyChanged("FlgPers4");
                }
            }
        }

        /// <summary>
        /// IdmediaCg99 is an optional number with its own format attribute and is not part of the
        /// key.
        /// </summary>
        [DataMember]
        [WellFormedNumber(12, 0)]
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
                    this.OnPropertyChanging("IdmediaCg99");
                    this._idmediaCg99 = value;
                    this.OnPropertyChanged("IdmediaCg99");
                }
            }
        }

        /// <summary>
        /// IndPers1 and IndPers2 have the smallest format arguments of the plain numeric
        /// properties, 2 and 0.
        /// </summary>
        [DataMember]
        [WellFormedNumber(2, 0)]
        public System.Nullable<decimal> IndPers1
        {
            get
            {
                return this._indPers1;
            }
            set
            {
                if (!object.Equals(value, this._indPers1))
                {
                    this.OnPropertyChanging("IndPers1");
                    this._indPers1 = value;
                    this.OnPropertyChanged("IndPers1");
                }
            }
        }

        [DataMember]
        [WellFormedNumber(2, 0)]
        public System.Nullable<decimal> IndPers2
        {
            get
            {
                return this._indPers2;
            }
            set
            {
                if (!object.Equals(value, this._indPers2))
                {
                    this.OnPropertyChanging("IndPers2");
                    this._indPers2 = value;
                    this.OnPropertyChanged("IndPers2");
                }
            }
        }

        /// <summary>
        /// All twelve Numpers properties share the format arguments 17 and 6; the setters
        /// themselves do not check the value against them.
        /// </summary>
        [DataMember]
        [WellFormedNumber(17, 6)]
        public System.Nullable<decimal> Numpers1
        {
            get
            {
                return this._numpers1;
            }
            set
            {
                // For decimals, object.Equals compares numeric value. Assigning 1.50 over 1.5
                // therefore counts as no change even though the scale differs, and no notification
                // is raised.
                if (!object.Equals(value, this._numpers1))
                {
                    this.OnPropertyChanging("Numpers1");
                    this._numpers1 = value;
                    this.OnPropertyChanged("Numpers1");
                }
            }
        }

        [DataMember]
        [WellFormedNumber(17, 6)]
        public System.Nullable<decimal> Numpers10
        {
            get
            {
                return this._numpers10;
            }
            set
            {
                if (!object.Equals(value, this._numpers10))
                {
                    this.OnPropertyChanging("Numpers10");
                    this._numpers10 = value;
                    this.OnPropertyChanged("Numpers10");
                }
            }
        }

        [DataMember]
        [WellFormedNumber(17, 6)]
        public System.Nullable<decimal> Numpers11
        {
            get
            {
                return this._numpers11;
            }
            set
            {
                if (!object.Equals(value, this._numpers11))
                {
                    this.OnPropertyChanging("Numpers11");
                    this._numpers11 = value;
                    this.OnPropertyChanged("Numpers11");
                }
            }
        }

        [DataMember]
        [WellFormedNumber(17, 6)]
        public System.Nullable<decimal> Numpers12
        {
            get
            {
                return this._numpers12;
            }
            set
            {
                if (!object.Equals(value, this._numpers12))
                {
                    this.OnPropertyChanging("Numpers12");
                    this._numpers12 = value;
                    this.OnPropertyChanged("Numpers12");
                }
            }
        }

        [DataMember]
        [WellFormedNumber(17, 6)]
        public System.Nullable<decimal> Numpers2
        {
            get
            {
                return this._numpers2;
            }
            set
            {
                if (!object.Equals(value, this._numpers2))
                {
                    this.OnPropertyChanging("Numpers2");
                    this._numpers2 = value;
                    this.OnPropertyChanged("Numpers2");
                }
            }
        }

        [DataMember]
        [WellFormedNumber(17, 6)]
        public System.Nullable<decimal> Numpers3
        {
            get
            {
                return this._numpers3;
            }
            set
            {
                if (!object.Equals(value, this._numpers3))
                {
                    this.OnPropertyChanging("Numpers3");
                    this._numpers3 = value;
                    this.OnPropertyChanged("Numpers3");
                }
            }
        }

        [DataMember]
        [WellFormedNumber(17, 6)]
        public System.Nullable<decimal> Numpers4
        {
            get
            {
                return this._numpers4;
            }
            set
            {
                if (!object.Equals(value, this._numpers4))
                {
                    this.OnPropertyChanging("Numpers4");
                    this._numpers4 = value;
                    this.OnPropertyChanged("Numpers4");
                }
            }
        }

        [DataMember]
        [WellFormedNumber(17, 6)]
        public System.Nullable<decimal> Numpers5
        {
            get
            {
                return this._numpers5;
            }
            set
            {
                if (!object.Equals(value, this._numpers5))
                {
                    this.OnPropertyChanging("Numpers5");
                    this._numpers5 = value;
                    this.OnPropertyChanged("Numpers5");
                }
            }
        }

        [DataMember]
        [WellFormedNumber(17, 6)]
        public System.Nullable<decimal> Numpers6
        {
            get
            {
                return this._numpers6;
            }
            set
            {
                if (!object.Equals(value, this._numpers6))
                {
                    this.OnPropertyChanging("Numpers6");
                    this._numpers6 = value;
                    this.OnPropertyChanged("Numpers6");
                }
            }
        }

        [DataMember]
        [WellFormedNumber(17, 6)]
        public System.Nullable<decimal> Numpers7
        {
            get
            {
                return this._numpers7;
            }
            set
            {
                if (!object.Equals(value, this._numpers7))
                {
                    this.OnPropertyChanging("Numpers7");
                    this._numpers7 = value;
                    this.OnPropertyChanged("Numpers7");
                }
            }
        }

        [DataMember]
        [WellFormedNumber(17, 6)]
        public System.Nullable<decimal> Numpers8
        {
            get
            {
                return this._numpers8;
            }
            set
            {
                if (!object.Equals(value, this._numpers8))
                {
                    this.OnPropertyChanging("Numpers8");
                    this._numpers8 = value;
                    this.OnPropertyChanged("Numpers8");
                }
            }
        }

        [DataMember]
        [WellFormedNumber(17, 6)]
        public System.Nullable<decimal> Numpers9
        {
            get
            {
                return this._numpers9;
            }
            set
            {
                if (!object.Equals(value, this._numpers9))
                {
                    this.OnPropertyChanging("Numpers9");
                    this._numpers9 = value;
                    this.OnPropertyChanged("Numpers9");
                }
            }
        }

        /// <summary>
        /// Key part that mirrors the parent's "NumReg" value, under the same rules as DittaCg18. A
        /// null parent value yields null, since casting null to string succeeds.
        /// </summary>
        [DataMember]
        [Mandatory]
        [MaxTextLength(12)]
        internal string NumregCo99
        {
            get
            {
                if ((this.Parent != null))
                {
                    return (string)this.Parent.GetPropertyValue("NumReg");
                }
                return this._numregCo99;
            }
            private set
            {
                if (!object.Equals(value, this._numregCo99) && (this.Parent == null))
                {
                    this.OnPropertyChanging("NumregCo99");
                    this._numregCo99 = value;
                    // Same order as in DittaCg18: the field is stored first, so the key's
                    // write-back finds no change.
                    this.CurrentKey.NumregCo99 = value;
                    this.OnPropertyChanged("NumregCo99");
                    return;
                }
                this._numregCo99 = value;
            }
        }

        /// <summary>
        /// Unlike the other key parts, Prog is public, never taken from the parent, and always
        /// notifies on change. Its setter does not update CurrentKey, because the key reads Prog
        /// from its owner entity whenever it has one.
        /// </summary>
        [DataMember]
        [Mandatory]
        [WellFormedNumber(6, 0)]
        public decimal Prog
        {
            get
            {
                return this._prog;
            }
            set
            {
                if (!object.Equals(value, this._prog))
                {
                    this.OnPropertyChanging("Prog");
                    this._prog = value;
                    this.OnPropertyChanged("Prog");
                }
            }
        }

        /// <summary>
        /// Key part that mirrors the parent's value under the string "ProgrRiga", which is spelled
        /// differently from this property's name. The unboxing cast again requires a decimal.
        /// </summary>
        [DataMember]
        [Mandatory]
        [WellFormedNumber(6, 0)]
        internal decimal ProgRiga
        {
            get
            {
                if ((this.Parent != null))
                {
                    return (decimal)this.Parent.GetPropertyValue("ProgrRiga");
                }
                return this._progRiga;
            }
            private set
            {
                if (!object.Equals(value, this._progRiga) && (this.Parent == null))
                {
                    this.OnPropertyChanging("ProgRiga");
                    this._progRiga = value;
                    // Stored before the key for the same reason as in DittaCg18.
                    this.CurrentKey.ProgRiga = value;
                    this.OnPropertyChanged("ProgRiga");
                    return;
                }
                this._progRiga = value;
            }
        }

        /// <summary>
        /// Typed view of the key held by the base entity. The cast expects a
        /// DocumentoCorpoPersonalizzatoMGKey, which is what both CreateKey overloads return. The
        /// three private key setters write through this property when no parent is attached.
        /// </summary>
        public DocumentoCorpoPersonalizzatoMGKey CurrentKey
        {
            get
            {
                return (DocumentoCorpoPersonalizzatoMGKey)((IEntityWithKey)this).CurrentKey;
            }
        }

        /// <summary>
        /// Reads the base ParentEntity with as, so a parent of any other type reads as null and the
        /// key getters fall back to the local fields.
        /// </summary>
        [DataMember]
        public DocumentoCorpoMG Parent
        {
            get
            {
                return ((IEntity)this).ParentEntity as DocumentoCorpoMG;
            }
            internal set
            {
                // Only a different parent does anything; reassigning the same parent raises no
                // notification and copies nothing.
                if (!object.Equals(value, ((IEntity)this).ParentEntity))
                {
                    this.OnPropertyChanging("Parent");
                    ((IEntity)this).ParentEntity = value;
                    // Each copy goes through a private setter that now sees a parent, so it stores
                    // the field silently, with no key update and no notification of its own.
                    // Setting the parent to null skips the copies, and the getters then return the
                    // last parent's values from the fields.
                    if ((value != null))
                    {
                        this.DittaCg18 = (decimal)this.Parent.GetPropertyValue("Ditta");
                        this.NumregCo99 = (string)this.Parent.GetPropertyValue("NumReg");
                        this.ProgRiga = (decimal)this.Parent.GetPropertyValue("ProgrRiga");
                    }
                    this.OnPropertyChanged("Parent");
                }
            }
        }

        /// <summary>
        /// Equality needs the base check to pass, then all four key values to match, then the base
        /// check for added items, and finally an optional extension. Custom values such as Alfpers1
        /// or Numpers1 are never compared, so records with equal keys but different contents can be
        /// equal. While attached, three key parts come from the parent, so two records under the
        /// same parent differ only by Prog.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (!base.Equals(obj))
            {
                return false;
            }
            DocumentoCorpoPersonalizzatoMG other = (DocumentoCorpoPersonalizzatoMG)obj;
            if (!object.Equals(this.DittaCg18, other.DittaCg18)
                || !object.Equals(this.NumregCo99, other.NumregCo99)
                || !object.Equals(this.Prog, other.Prog)
                || !object.Equals(this.ProgRiga, other.ProgRiga))
            {
                return false;
            }
            if (!base.CustomEqualityEvaluationForAddedItems(other))
            {
                return false;
            }
            // When this instance implements ICanExtendEntityEquals, its ExtendEquals decides last;
            // otherwise the key match decides.
            ICanExtendEntityEquals<DocumentoCorpoPersonalizzatoMG> extender = this as ICanExtendEntityEquals<DocumentoCorpoPersonalizzatoMG>;
            if ((extender == null))
            {
                return true;
            }
            return extender.ExtendEquals(other);
        }

        /// <summary>
        /// Combines the four key parts with XOR, the same parts Equals compares, and a null
        /// NumregCo99 contributes 0. Equal hashes cancel: with Prog and ProgRiga both 5, the result
        /// depends on DittaCg18 and NumregCo99 alone. Attaching, detaching or changing the parent
        /// can change three parts, so a record must not change its key while it sits in a hashed
        /// collection.
        /// </summary>
        public override int GetHashCode()
        {
            int hash = this.DittaCg18.GetHashCode()
                ^ ((this.NumregCo99 != null) ? this.NumregCo99.GetHashCode() : 0)
                ^ this.Prog.GetHashCode()
                ^ this.ProgRiga.GetHashCode();
            // The extension's hash is mixed in with the same XOR, keeping hashing in step with
            // ExtendEquals.
            ICanExtendEntityEquals<DocumentoCorpoPersonalizzatoMG> extender = this as ICanExtendEntityEquals<DocumentoCorpoPersonalizzatoMG>;
            if ((extender == null))
            {
                return hash;
            }
            return hash ^ extender.ExtendGetHashCode();
        }

        /// <summary>
        /// The null checks go through object casts so they do not call this operator again. A null
        /// left side equals only a null right side; otherwise Equals decides.
        /// </summary>
        public static bool operator ==(DocumentoCorpoPersonalizzatoMG obj, DocumentoCorpoPersonalizzatoMG other)
        {
            if (((object)obj != null))
            {
                return obj.Equals(other);
            }
            return ((object)other == null);
        }

        /// <summary>
        /// Defined as the negation of ==, so the two operators always agree.
        /// </summary>
        public static bool operator !=(DocumentoCorpoPersonalizzatoMG obj, DocumentoCorpoPersonalizzatoMG other)
        {
            return !(obj == other);
        }

        /// <summary>
        /// Creates a key without passing an entity, unlike the overload below.
        /// </summary>
        public override IEntityKey CreateKey()
        {
            return new DocumentoCorpoPersonalizzatoMGKey();
        }

        /// <summary>
        /// Creates a key from the given entity, which the cast requires to be a
        /// DocumentoCorpoPersonalizzatoMG.
        /// </summary>
        public override IEntityKey CreateKey(IEntity currentEntity)
        {
            return new DocumentoCorpoPersonalizzatoMGKey((DocumentoCorpoPersonalizzatoMG)currentEntity);
        }

        /// <summary>
        /// Identity of a record as four values. Each getter returns the owning entity's value when
        /// EntityOwner is set, and its own field otherwise. Each setter stores its own field first
        /// and then, with an owner, writes the value to the owner too. While the owner has a
        /// parent, its DittaCg18, NumregCo99 and ProgRiga still come from that parent, so reading
        /// one back after a set can return the parent's value.
        /// </summary>
        [DataContract(IsReference=true)]
        public class DocumentoCorpoPersonalizzatoMGKey : BaseKey
        {
            /// <summary>
            /// Fields read when the key has no owner. The setters write them in every case, so they
            /// always hold the last value set through the key.
            /// </summary>
            private decimal _dittaCg18;
            private string _numregCo99;
            private decimal _prog;
            private decimal _progRiga;

            public DocumentoCorpoPersonalizzatoMGKey()
                : base()
            {
            }

            public DocumentoCorpoPersonalizzatoMGKey(DocumentoCorpoPersonalizzatoMG currentEntity) : base(currentEntity)
            {
            }

            [DataMember]
            public decimal DittaCg18
            {
                get
                {
                    if ((this.EntityOwner != null))
                    {
                        return ((DocumentoCorpoPersonalizzatoMG)this.EntityOwner).DittaCg18;
                    }
                    else
                    {
                        return this._dittaCg18;
                    }
                }
                // The write to the owner uses the entity's private setter, reachable because this
                // class is nested. With no parent attached, that setter notifies and updates the
                // entity's CurrentKey, and the equal-value check there ends the round trip.
                set
                {
                    this._dittaCg18 = value;
                    if ((this.EntityOwner != null))
                    {
                        ((DocumentoCorpoPersonalizzatoMG)this.EntityOwner).DittaCg18 = value;
                    }
                }
            }

            [DataMember]
            public string NumregCo99
            {
                get
                {
                    if ((this.EntityOwner != null))
                    {
                        return ((DocumentoCorpoPersonalizzatoMG)this.EntityOwner).NumregCo99;
                    }
                    else
                    {
                        return this._numregCo99;
                    }
                }
                set
                {
                    this._numregCo99 = value;
                    if ((this.EntityOwner != null))
                    {
                        ((DocumentoCorpoPersonalizzatoMG)this.EntityOwner).NumregCo99 = value;
                    }
                }
            }

            [DataMember]
            public decimal Prog
            {
                get
                {
                    if ((this.EntityOwner != null))
                    {
                        return ((DocumentoCorpoPersonalizzatoMG)this.EntityOwner).Prog;
                    }
                    else
                    {
                        return this._prog;
                    }
                }
                // Prog's write-back goes through the public setter, which notifies whenever the
                // value changes, with or without a parent.
                set
                {
                    this._prog = value;
                    if ((this.EntityOwner != null))
                    {
                        ((DocumentoCorpoPersonalizzatoMG)this.EntityOwner).Prog = value;
                    }
                }
            }

            [DataMember]
            public decimal ProgRiga
            {
                get
                {
                    if ((this.EntityOwner != null))
                    {
                        return ((DocumentoCorpoPersonalizzatoMG)this.EntityOwner).ProgRiga;
                    }
                    else
                    {
                        return this._progRiga;
                    }
                }
                set
                {
                    this._progRiga = value;
                    if ((this.EntityOwner != null))
                    {
                        ((DocumentoCorpoPersonalizzatoMG)this.EntityOwner).ProgRiga = value;
                    }
                }
            }
        }

        /// <summary>
        /// Table name and column names, one constant per stored property under the same name as the
        /// property; Parent has no column here.
        /// </summary>
        public static class DatabaseInformations
        {
            public const string TableName = "DO35_DOCCORPOPERS";
            public const string Alfpers1 = "DO35_ALFPERS1";
            public const string Alfpers10 = "DO35_ALFPERS10";
            public const string Alfpers11 = "DO35_ALFPERS11";
            public const string Alfpers12 = "DO35_ALFPERS12";
            public const string Alfpers2 = "DO35_ALFPERS2";
            public const string Alfpers3 = "DO35_ALFPERS3";
            public const string Alfpers4 = "DO35_ALFPERS4";
            public const string Alfpers5 = "DO35_ALFPERS5";
            public const string Alfpers6 = "DO35_ALFPERS6";
            public const string Alfpers7 = "DO35_ALFPERS7";
            public const string Alfpers8 = "DO35_ALFPERS8";
            public const string Alfpers9 = "DO35_ALFPERS9";
            public const string Datapers1 = "DO35_DATAPERS1";
            public const string Datapers2 = "DO35_DATAPERS2";
            public const string Datapers3 = "DO35_DATAPERS3";
            public const string Datapers4 = "DO35_DATAPERS4";
            public const string Datapers5 = "DO35_DATAPERS5";
            public const string Datapers6 = "DO35_DATAPERS6";
            /// <summary>
            /// The four key parts map to DO35_DITTA_CG18, DO35_NUMREG_CO99, DO35_PROG and
            /// DO35_PROGRIGA.
            /// </summary>
            public const string DittaCg18 = "DO35_DITTA_CG18";
            public const string FlgPers1 = "DO35_FLGPERS1";
            public const string FlgPers2 = "DO35_FLGPERS2";
            public const string FlgPers3 = "DO35_FLGPERS3";
            public const string FlgPers4 = "DO35_FLGPERS4";
            public const string IdmediaCg99 = "DO35_IDMEDIA_CG99";
            public const string IndPers1 = "DO35_INDPERS1";
            public const string IndPers2 = "DO35_INDPERS2";
            public const string Numpers1 = "DO35_NUMPERS1";
            public const string Numpers10 = "DO35_NUMPERS10";
            public const string Numpers11 = "DO35_NUMPERS11";
            public const string Numpers12 = "DO35_NUMPERS12";
            public const string Numpers2 = "DO35_NUMPERS2";
            public const string Numpers3 = "DO35_NUMPERS3";
            public const string Numpers4 = "DO35_NUMPERS4";
            public const string Numpers5 = "DO35_NUMPERS5";
            public const string Numpers6 = "DO35_NUMPERS6";
            public const string Numpers7 = "DO35_NUMPERS7";
            public const string Numpers8 = "DO35_NUMPERS8";
            public const string Numpers9 = "DO35_NUMPERS9";
            public const string NumregCo99 = "DO35_NUMREG_CO99";
            public const string Prog = "DO35_PROG";
            public const string ProgRiga = "DO35_PROGRIGA";
        }

        /// <summary>
        /// Entity and property names as strings. Each property constant equals the literal its
        /// setter passes to OnPropertyChanging and OnPropertyChanged, but the setters use their own
        /// literals, so renaming a property means changing both places.
        /// </summary>
        public static class Informations
        {
            public const string EntityName = "DocumentoCorpoPersonalizzatoMG";
            public const string EntitySetName = "DocumentoCorpoPersonalizzatoMGSet";
            public const string Alfpers1 = "Alfpers1";
            public const string Alfpers10 = "Alfpers10";
            public const string Alfpers11 = "Alfpers11";
            public const string Alfpers12 = "Alfpers12";
            public const string Alfpers2 = "Alfpers2";
            public const string Alfpers3 = "Alfpers3";
            public const string Alfpers4 = "Alfpers4";
            public const string Alfpers5 = "Alfpers5";
            public const string Alfpers6 = "Alfpers6";
            public const string Alfpers7 = "Alfpers7";
            public const string Alfpers8 = "Alfpers8";
            public const string Alfpers9 = "Alfpers9";
            public const string Datapers1 = "Datapers1";
            public const string Datapers2 = "Datapers2";
            public const string Datapers3 = "Datapers3";
            public const string Datapers4 = "Datapers4";
            public const string Datapers5 = "Datapers5";
            public const string Datapers6 = "Datapers6";
            public const string DittaCg18 = "DittaCg18";
            public const string FlgPers1 = "FlgPers1";
            public const string FlgPers2 = "FlgPers2";
            public const string FlgPers3 = "FlgPers3";
            public const string FlgPers4 = "FlgPers4";
            public const string IdmediaCg99 = "IdmediaCg99";
            public const string IndPers1 = "IndPers1";
            public const string IndPers2 = "IndPers2";
            public const string Numpers1 = "Numpers1";
            public const string Numpers10 = "Numpers10";
            public const string Numpers11 = "Numpers11";
            public const string Numpers12 = "Numpers12";
            public const string Numpers2 = "Numpers2";
            public const string Numpers3 = "Numpers3";
            public const string Numpers4 = "Numpers4";
            public const string Numpers5 = "Numpers5";
            public const string Numpers6 = "Numpers6";
            public const string Numpers7 = "Numpers7";
            public const string Numpers8 = "Numpers8";
            public const string Numpers9 = "Numpers9";
            public const string NumregCo99 = "NumregCo99";
            public const string Prog = "Prog";
            public const string ProgRiga = "ProgRiga";
            /// <summary>
            /// Name of the navigation property to the parent row, the only entry here without a
            /// column in DatabaseInformations.
            /// </summary>
            public const string Parent = "Parent";
        }
    }
}
