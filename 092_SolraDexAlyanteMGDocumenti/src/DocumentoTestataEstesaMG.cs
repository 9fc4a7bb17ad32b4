using System;
using System.ComponentModel;

using System.Runtime.Serialization;

using System.ComponentModel.DataAnnotations;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;
namespace SolraDex.Alyante.MG_Documenti
{
    #region Classe DocumentoTestataEstesaMG
    /// <summary>
    /// Rappresenta una istanza della classe: Documento Testata Estesa (<see cref="DocumentoTestataEstesaMG" />).<br />
    /// </summary>
	[DataContract(IsReference=true)]
    [MetadataType(typeof(DocumentoTestataEstesaMG_Validations))]
    public class DocumentoTestataEstesaMG : BaseEntity, IEntityWithTypedKey<DocumentoTestataEstesaMG.DocumentoTestataEstesaMGKey>
    {
        #region Fields

        private string _alfst1;
        private string _alfst10;
        private string _alfst11;
        private string _alfst12;
        private string _alfst2;
        private string _alfst3;
        private string _alfst4;
        private string _alfst5;
        private string _alfst6;
        private string _alfst7;
        private string _alfst8;
        private string _alfst9;
        private DateTime? _datast1;
        private DateTime? _datast2;
        private DateTime? _datast3;
        private DateTime? _datast4;
        private DateTime? _datast5;
        private DateTime? _datast6;
        private decimal _dittaCg18;
        private decimal? _flgSt1;
        private decimal? _flgSt2;
        private decimal? _flgSt3;
        private decimal? _flgSt4;
        private decimal? _idmediaCg99;
        private decimal? _indSt1;
        private decimal? _indSt2;
        private string _numregCo99;
        private decimal? _numst1;
        private decimal? _numst10;
        private decimal? _numst11;
        private decimal? _numst12;
        private decimal? _numst2;
        private decimal? _numst3;
        private decimal? _numst4;
        private decimal? _numst5;
        private decimal? _numst6;
        private decimal? _numst7;
        private decimal? _numst8;
        private decimal? _numst9;
        private decimal _prog;

        #endregion

        #region Constructor

        /// <summary>
        /// Static constructor
        /// </summary>
        static DocumentoTestataEstesaMG()
        {
            // The provider makes TypeDescriptor, which DataAnnotations validation reads, report
            // the attributes declared on DocumentoTestataEstesaMG_Validations as if they sat on
            // this type's properties. The static constructor runs once, before the first instance
            // is created, so every instance is covered. The MetadataType attribute on the class
            // names the same validations type, and the two must change together.
            TypeDescriptor.AddProviderTransparent(
                new AssociatedMetadataTypeTypeDescriptionProvider(typeof(DocumentoTestataEstesaMG), typeof(DocumentoTestataEstesaMG_Validations)),
                typeof(DocumentoTestataEstesaMG));
        }

        /// <summary>
        /// Create a new instance of class <see cref="DocumentoTestataEstesaMG"/>
        /// </summary>
        public DocumentoTestataEstesaMG()
        {
            // A new record starts with sequence 1, so its key is complete once the parent supplies
            // company and registration number. The field is written directly, so construction
            // raises no change notification. DataContractSerializer creates instances without
            // running this constructor, so a deserialized record gets Prog only from the
            // serialized data.
            this._prog = 1;
        }

        #endregion

        #region Entity properties

        #region Alfst1
        /// <summary>
        /// Get or set Alfst1 value.
        /// </summary>
		[DataMember]
        [MaxTextLength(144)]
        public string Alfst1
        {
            // Alfst1 to Alfst4 allow 144 characters, Alfst5 to Alfst12 only 72. The limit is
            // applied by validation; the setter itself stores longer text unchanged.
            get
            {
                return this._alfst1;
            }

            // Every setter in this class follows this pattern: assigning a value equal to the
            // current one does nothing, so listeners are never told of a change that did not
            // happen. The field still holds the old value while OnPropertyChanging runs and
            // already holds the new one while OnPropertyChanged runs; keep that order.
            // object.Equals treats two nulls as equal and compares strings by ordinal content.
            set
            {
                if (!object.Equals(value, this._alfst1))
                {
                    this.OnPropertyChanging("Alfst1");
                    this._alfst1 = value;
                    this.OnPropertyChanged("Alfst1");
                }
            }
        }
        #endregion

        #region Alfst10
        /// <summary>
        /// Get or set Alfst10 value.
        /// </summary>
		[DataMember]
        [MaxTextLength(72)]
        public string Alfst10
        {
            get
            {
                return this._alfst10;
            }

            set
            {
                if (!object.Equals(value, this._alfst10))
                {
                    this.OnPropertyChanging("Alfst10");
                    this._alfst10 = value;
                    this.OnPropertyChanged("Alfst10");
                }
            }
        }
        #endregion

        #region Alfst11
        /// <summary>
        /// Get or set Alfst11 value.
        /// </summary>
		[DataMember]
        [MaxTextLength(72)]
        public string Alfst11
        {
            get
            {
                return this._alfst11;
            }

            set
            {
                if (!object.Equals(value, this._alfst11))
                {
                    this.OnPropertyChanging("Alfst11");
                    this._alfst11 = value;
                    this.OnPropertyChanged("Alfst11");
                }
            }
        }
        #endregion

        #region Alfst12
        /// <summary>
        /// Get or set Alfst12 value.
        /// </summary>
		[DataMember]
        [MaxTextLength(72)]
        public string Alfst12
        {
            get
            {
                return this._alfst12;
            }

            set
            {
                if (!object.Equals(value, this._alfst12))
                {
                    this.OnPropertyChanging("Alfst12");
                    this._alfst12 = value;
                    this.OnPropertyChanged("Alfst12");
                }
            }
        }
        #endregion

        #region Alfst2
        /// <summary>
        /// Get or set Alfst2 value.
        /// </summary>
		[DataMember]
        [MaxTextLength(144)]
        public string Alfst2
        {
            get
            {
                return this._alfst2;
            }

            set
            {
                if (!object.Equals(value, this._alfst2))
                {
                    this.OnPropertyChanging("Alfst2");
                    this._alfst2 = value;
                    this.OnPropertyChanged("Alfst2");
                }
            }
        }
        #endregion

        #region Alfst3
        /// <summary>
        /// Get or set Alfst3 value.
        /// </summary>
		[DataMember]
        [MaxTextLength(144)]
        public string Alfst3
        {
            get
            {
                return this._alfst3;
            }

            set
            {
                if (!object.Equals(value, this._alfst3))
                {
                    this.OnPropertyChanging("Alfst3");
                    this._alfst3 = value;
                    this.OnPropertyChanged("Alfst3");
                }
            }
        }
        #endregion

        #region Alfst4
        /// <summary>
        /// Get or set Alfst4 value.
        /// </summary>
		[DataMember]
        [MaxTextLength(144)]
        public string Alfst4
        {
            get
            {
                return this._alfst4;
            }

            set
            {
                if (!object.Equals(value, this._alfst4))
                {
                    this.OnPropertyChanging("Alfst4");
                    this._alfst4 = value;
                    this.OnPropertyChanged("Alfst4");
                }
            }
        }
        #endregion

        #region Alfst5
        /// <summary>
        /// Get or set Alfst5 value.
        /// </summary>
		[DataMember]
        [MaxTextLength(72)]
        public string Alfst5
        {
            get
            {
                return this._alfst5;
            }

            set
            {
                if (!object.Equals(value, this._alfst5))
                {
                    this.OnPropertyChanging("Alfst5");
                    this._alfst5 = value;
                    this.OnPropertyChanged("Alfst5");
                }
            }
        }
        #endregion

        #region Alfst6
        /// <summary>
        /// Get or set Alfst6 value.
        /// </summary>
		[DataMember]
        [MaxTextLength(72)]
        public string Alfst6
        {
            get
            {
                return this._alfst6;
            }

            set
            {
                if (!object.Equals(value, this._alfst6))
                {
                    this.OnPropertyChanging("Alfst6");
                    this._alfst6 = value;
                    this.OnPropertyChanged("Alfst6");
                }
            }
        }
        #endregion

        #region Alfst7
        /// <summary>
        /// Get or set Alfst7 value.
        /// </summary>
		[DataMember]
        [MaxTextLength(72)]
        public string Alfst7
        {
            get
            {
                return this._alfst7;
            }

            set
            {
                if (!object.Equals(value, this._alfst7))
                {
                    this.OnPropertyChanging("Alfst7");
                    this._alfst7 = value;
                    this.OnPropertyChanged("Alfst7");
                }
            }
        }
        #endregion

        #region Alfst8
        /// <summary>
        /// Get or set Alfst8 value.
        /// </summary>
		[DataMember]
        [MaxTextLength(72)]
        public string Alfst8
        {
            get
            {
                return this._alfst8;
            }

            set
            {
                if (!object.Equals(value, this._alfst8))
                {
                    this.OnPropertyChanging("Alfst8");
                    this._alfst8 = value;
                    this.OnPropertyChanged("Alfst8");
                }
            }
        }
        #endregion

        #region Alfst9
        /// <summary>
        /// Get or set Alfst9 value.
        /// </summary>
		[DataMember]
        [MaxTextLength(72)]
        public string Alfst9
        {
            get
            {
                return this._alfst9;
            }

            set
            {
                if (!object.Equals(value, this._alfst9))
                {
                    this.OnPropertyChanging("Alfst9");
                    this._alfst9 = value;
                    this.OnPropertyChanged("Alfst9");
                }
            }
        }
        #endregion

        #region Datast1
        /// <summary>
        /// Get or set Datast1 value.
        /// </summary>
		[DataMember]
        public DateTime? Datast1
        {
            get
            {
                return this._datast1;
            }

            set
            {
                if (!object.Equals(value, this._datast1))
                {
                    this.OnPropertyChanging("Datast1");
                    this._datast1 = value;
                    this.OnPropertyChanged("Datast1");
                }
            }
        }
        #endregion

        #region Datast2
        /// <summary>
        /// Get or set Datast2 value.
        /// </summary>
		[DataMember]
        public DateTime? Datast2
        {
            get
            {
                return this._datast2;
            }

            set
            {
                if (!object.Equals(value, this._datast2))
                {
                    this.OnPropertyChanging("Datast2");
                    this._datast2 = value;
                    this.OnPropertyChanged("Datast2");
                }
            }
        }
        #endregion

        #region Datast3
        /// <summary>
        /// Get or set Datast3 value.
        /// </summary>
		[DataMember]
        public DateTime? Datast3
        {
            get
            {
                return this._datast3;
            }

            set
            {
                if (!object.Equals(value, this._datast3))
                {
                    this.OnPropertyChanging("Datast3");
                    this._datast3 = value;
                    this.OnPropertyChanged("Datast3");
                }
            }
        }
        #endregion

        #region Datast4
        /// <summary>
        /// Get or set Datast4 value.
        /// </summary>
		[DataMember]
        public DateTime? Datast4
        {
            get
            {
                return this._datast4;
            }

            set
            {
                if (!object.Equals(value, this._datast4))
                {
                    this.OnPropertyChanging("Datast4");
                    this._datast4 = value;
                    this.OnPropertyChanged("Datast4");
                }
            }
        }
        #endregion

        #region Datast5
        /// <summary>
        /// Get or set Datast5 value.
        /// </summary>
		[DataMember]
        public DateTime? Datast5
        {
            get
            {
                return this._datast5;
            }

            set
            {
                if (!object.Equals(value, this._datast5))
                {
                    this.OnPropertyChanging("Datast5");
                    this._datast5 = value;
                    this.OnPropertyChanged("Datast5");
                }
            }
        }
        #endregion

        #region Datast6
        /// <summary>
        /// Get or set Datast6 value.
        /// </summary>
		[DataMember]
        public DateTime? Datast6
        {
            get
            {
                return this._datast6;
            }

            set
            {
                if (!object.Equals(value, this._datast6))
                {
                    this.OnPropertyChanging("Datast6");
                    this._datast6 = value;
                    this.OnPropertyChanged("Datast6");
                }
            }
        }
        #endregion

        #region DittaCg18 (Read Only)
        /// <summary>
        /// Get Ditta value.
        /// </summary>
		[DataMember]
        [WellFormedNumber(5, 0)]
        [Mandatory]
        internal decimal DittaCg18
        {
            get
            {
                // While a parent is attached, the company is read live from the parent's Ditta on
                // every access; the own field is only the fallback without a parent. Parent is an
                // as-cast over ParentEntity, so a ParentEntity of another type counts as no parent
                // here. The unboxing cast throws if the parent's value is null or not a boxed
                // decimal.
                if (this.Parent != null)
                {
                    return (decimal)this.Parent.GetPropertyValue("Ditta");
                }
                return this._dittaCg18;
            }

            private set
            {
                // Importante così perchè se una entità figlia è legata al parent allora per non lasciare il 
                // Currentkey disallineato, non devo modificare il CurrentKey, basta la notifica del cambiamento della relazione   
                if (!object.Equals(value, this._dittaCg18) && this.Parent == null)
                {
                    this.OnPropertyChanging("DittaCg18");
                    // The field is assigned before the key is written, and that order matters.
                    // When CurrentKey's owner is this entity, the key setter writes the value back
                    // into this property. By then the field already equals the value, so the call
                    // falls into the else branch and the round trip ends instead of recursing.
                    this._dittaCg18 = value;
                    this.CurrentKey.DittaCg18 = value;
                    this.OnPropertyChanged("DittaCg18");
                }
                else
                {
                    // This branch runs when the value is unchanged or a parent is attached. It
                    // updates the field silently, with no notification and no key update. After
                    // the parent is removed, the getter falls back to this copy.
                    this._dittaCg18 = value;
                }
            }
        }
        #endregion

        #region FlgSt1
        /// <summary>
        /// Get or set FlgSt1 value.
        /// </summary>
		[DataMember]
        [Flag]
        public decimal? FlgSt1
        {
            get
            {
                return this._flgSt1;
            }

            // null and 0 are different values for these nullable flags, so changing one into the
            // other raises notifications.
            set
            {
                if (!object.Equals(value, this._flgSt1))
                {
                    this.OnPropertyChanging("FlgSt1");
                    this._flgSt1 = value;
                    this.OnPropertyChanged("FlgSt1");
                }
            }
        }
        #endregion

        #region FlgSt2
        /// <summary>
        /// Get or set FlgSt2 value.
        /// </summary>
		[DataMember]
        [Flag]
        public decimal? FlgSt2
        {
            get
            {
                return this._flgSt2;
            }

            set
            {
                if (!object.Equals(value, this._flgSt2))
                {
                    this.OnPropertyChanging("FlgSt2");
                    this._flgSt2 = value;
                    this.OnPropertyChanged("FlgSt2");
                }
            }
        }
        #endregion

        #region FlgSt3
        /// <summary>
        /// Get or set FlgSt3 value.
        /// </summary>
		[DataMember]
        [Flag]
        public decimal? FlgSt3
        {
            get
            {
                return this._flgSt3;
            }

            set
            {
                if (!object.Equals(value, this._flgSt3))
                {
                    this.OnPropertyChanging("FlgSt3");
                    this._flgSt3 = value;
                    this.OnPropertyChanged("FlgSt3");
                }
            }
        }
        #endregion

        #region FlgSt4
        /// <summary>
        /// Get or set FlgSt4 value.
        /// </summary>
		[DataMember]
        [Flag]
        public decimal? FlgSt4
        {
            get
            {
                return this._flgSt4;
            }

            set
            {
                if (!object.Equals(value, this._flgSt4))
                {
                    this.OnPropertyChanging("FlgSt4");
                    this._flgSt4 = value;
                    this.OnPropertyChanged("FlgSt4");
                }
            }
        }
        #endregion

        #region IdmediaCg99
        /// <summary>
        /// Get or set IdmediaCg99 value.
        /// </summary>
		[DataMember]
        [WellFormedNumber(12, 0)]
        public decimal? IdmediaCg99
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
        #endregion

        #region IndSt1
        /// <summary>
        /// Get or set IndSt1 value.
        /// </summary>
		[DataMember]
        [WellFormedNumber(2, 0)]
        public decimal? IndSt1
        {
            get
            {
                return this._indSt1;
            }

            set
            {
                if (!object.Equals(value, this._indSt1))
                {
                    this.OnPropertyChanging("IndSt1");
                    this._indSt1 = value;
                    this.OnPropertyChanged("IndSt1");
                }
            }
        }
        #endregion

        #region IndSt2
        /// <summary>
        /// Get or set IndSt2 value.
        /// </summary>
		[DataMember]
        [WellFormedNumber(2, 0)]
        public decimal? IndSt2
        {
            get
            {
                return this._indSt2;
            }

            set
            {
                if (!object.Equals(value, this._indSt2))
                {
                    this.OnPropertyChanging("IndSt2");
                    this._indSt2 = value;
                    this.OnPropertyChanged("IndSt2");
                }
            }
        }
        #endregion

        #region NumregCo99 (Read Only)
        /// <summary>
        /// Get NumReg value.
        /// </summary>
		[DataMember]
        [MaxTextLength(12)]
        [Mandatory]
        internal string NumregCo99
        {
            get
            {
                if (this.Parent != null)
                {
                    // The cast to string accepts null, so a null registration number from the
                    // parent comes through as null. The company's decimal cast throws in that case
                    // instead.
                    return (string)this.Parent.GetPropertyValue("NumReg");
                }
                return this._numregCo99;
            }

            private set
            {
                // Importante così perchè se una entità figlia è legata al parent allora per non lasciare il 
                // Currentkey disallineato, non devo modificare il CurrentKey, basta la notifica del cambiamento della relazione   
                if (!object.Equals(value, this._numregCo99) && this.Parent == null)
                {
                    this.OnPropertyChanging("NumregCo99");
                    // As for DittaCg18, the field is set before the key, so the key's write-back
                    // lands in the else branch and stops.
                    this._numregCo99 = value;
                    this.CurrentKey.NumregCo99 = value;
                    this.OnPropertyChanged("NumregCo99");
                }
                else
                {
                    // Reached when the value is unchanged or a parent is attached. It stores the
                    // copy silently, and the getter uses it once the parent is gone.
                    this._numregCo99 = value;
                }
            }
        }
        #endregion

        #region Numst1
        /// <summary>
        /// Get or set Numst1 value.
        /// </summary>
		[DataMember]
        [WellFormedNumber(17, 6)]
        public decimal? Numst1
        {
            get
            {
                return this._numst1;
            }

            set
            {
                // Decimal equality ignores scale, so going from 1.0 to 1.00 counts as no change.
                // The setter skips it and the field keeps the earlier value with scale 1.0. The
                // same holds for every decimal property in this class, Prog included.
                if (!object.Equals(value, this._numst1))
                {
                    this.OnPropertyChanging("Numst1");
                    this._numst1 = value;
                    this.OnPropertyChanged("Numst1");
                }
            }
        }
        #endregion

        #region Numst10
        /// <summary>
        /// Get or set Numst10 value.
        /// </summary>
		[DataMember]
        [WellFormedNumber(17, 6)]
        public decimal? Numst10
        {
            get
            {
                return this._numst10;
            }

            set
            {
                if (!object.Equals(value, this._numst10))
                {
                    this.OnPropertyChanging("Numst10");
                    this._numst10 = value;
                    this.OnPropertyChanged("Numst10");
                }
            }
        }
        #endregion

        #region Numst11
        /// <summary>
        /// Get or set Numst11 value.
        /// </summary>
		[DataMember]
        [WellFormedNumber(17, 6)]
        public decimal? Numst11
        {
            get
            {
                return this._numst11;
            }

            set
            {
                if (!object.Equals(value, this._numst11))
                {
                    this.OnPropertyChanging("Numst11");
                    this._numst11 = value;
                    this.OnPropertyChanged("Numst11");
                }
            }
        }
        #endregion

        #region Numst12
        /// <summary>
        /// Get or set Numst12 value.
        /// </summary>
		[DataMember]
        [WellFormedNumber(17, 6)]
        public decimal? Numst12
        {
            get
            {
                return this._numst12;
            }

            set
            {
                if (!object.Equals(value, this._numst12))
                {
                    this.OnPropertyChanging("Numst12");
                    this._numst12 = value;
                    this.OnPropertyChanged("Numst12");
                }
            }
        }
        #endregion

        #region Numst2
        /// <summary>
        /// Get or set Numst2 value.
        /// </summary>
		[DataMember]
        [WellFormedNumber(17, 6)]
        public decimal? Numst2
        {
            get
            {
                return this._numst2;
            }

            set
            {
                if (!object.Equals(value, this._numst2))
                {
                    this.OnPropertyChanging("Numst2");
                    this._numst2 = value;
                    this.OnPropertyChanged("Numst2");
                }
            }
        }
        #endregion

        #region Numst3
        /// <summary>
        /// Get or set Numst3 value.
        /// </summary>
		[DataMember]
        [WellFormedNumber(17, 6)]
        public decimal? Numst3
        {
            get
            {
                return this._numst3;
            }

            set
            {
                if (!object.Equals(value, this._numst3))
                {
                    this.OnPropertyChanging("Numst3");
                    this._numst3 = value;
                    this.OnPropertyChanged("Numst3");
                }
            }
        }
        #endregion

        #region Numst4
        /// <summary>
        /// Get or set Numst4 value.
        /// </summary>
		[DataMember]
        [WellFormedNumber(17, 6)]
        public decimal? Numst4
        {
            get
            {
                return this._numst4;
            }

            set
            {
                if (!object.Equals(value, this._numst4))
                {
                    this.OnPropertyChanging("Numst4");
                    this._numst4 = value;
                    this.OnPropertyChanged("Numst4");
                }
            }
        }
        #endregion

        #region Numst5
        /// <summary>
        /// Get or set Numst5 value.
        /// </summary>
		[DataMember]
        [WellFormedNumber(17, 6)]
        public decimal? Numst5
        {
            get
            {
                return this._numst5;
            }

            set
            {
                if (!object.Equals(value, this._numst5))
                {
                    this.OnPropertyChanging("Numst5");
                    this._numst5 = value;
                    this.OnPropertyChanged("Numst5");
                }
            }
        }
        #endregion

        #region Numst6
        /// <summary>
        /// Get or set Numst6 value.
        /// </summary>
		[DataMember]
        [WellFormedNumber(17, 6)]
        public decimal? Numst6
        {
            get
            {
                return this._numst6;
            }

            set
            {
                if (!object.Equals(value, this._numst6))
                {
                    this.OnPropertyChanging("Numst6");
                    this._numst6 = value;
                    this.OnPropertyChanged("Numst6");
                }
            }
        }
        #endregion

        #region Numst7
        /// <summary>
        /// Get or set Numst7 value.
        /// </summary>
		[DataMember]
        [WellFormedNumber(17, 6)]
        public decimal? Numst7
        {
            get
            {
                return this._numst7;
            }

            set
            {
                if (!object.Equals(value, this._numst7))
                {
                    this.OnPropertyChanging("Numst7");
                    this._numst7 = value;
                    this.OnPropertyChanged("Numst7");
                }
            }
        }
        #endregion

        #region Numst8
        /// <summary>
        /// Get or set Numst8 value.
        /// </summary>
		[DataMember]
        [WellFormedNumber(17, 6)]
        public decimal? Numst8
        {
            get
            {
                return this._numst8;
            }

            set
            {
                if (!object.Equals(value, this._numst8))
                {
                    this.OnPropertyChanging("Numst8");
                    this._numst8 = value;
                    this.OnPropertyChanged("Numst8");
                }
            }
        }
        #endregion

        #region Numst9
        /// <summary>
        /// Get or set Numst9 value.
        /// </summary>
		[DataMember]
        [WellFormedNumber(17, 6)]
        public decimal? Numst9
        {
            get
            {
                return this._numst9;
            }

            set
            {
                if (!object.Equals(value, this._numst9))
                {
                    this.OnPropertyChanging("Numst9");
                    this._numst9 = value;
                    this.OnPropertyChanged("Numst9");
                }
            }
        }
        #endregion

        #region Prog
        /// <summary>
        /// Get or set Prog value.
        /// </summary>
		[DataMember]
        [WellFormedNumber(6, 0)]
        [Mandatory]
        public decimal Prog
        {
            get
            {
                return this._prog;
            }

            set
            {
                // Unlike company and registration number, Prog is not pushed into CurrentKey,
                // because the key reads it from its owner on every access. Changing Prog therefore
                // changes this entity's key identity and hash code at once.
                if (!object.Equals(value, this._prog))
                {
                    this.OnPropertyChanging("Prog");
                    this._prog = value;
                    this.OnPropertyChanged("Prog");
                }
            }
        }
        #endregion

        #endregion

        #region Entity (Custom Code)

        #region Properties
        /// <summary>
        /// Get entity current typed key.
        /// </summary>
        public new DocumentoTestataEstesaMGKey CurrentKey
        {
            get
            {
                // The cast relies on CreateKey returning a DocumentoTestataEstesaMGKey; a key of
                // any other type makes this getter throw InvalidCastException. The property hides
                // the base CurrentKey with new, so code holding a BaseEntity reference gets the
                // untyped key.
                return (DocumentoTestataEstesaMGKey)((IEntityWithKey)this).CurrentKey;
            }
        }

        /// <summary>
        /// Get or set Parent
        /// </summary>
		[DataMember]
		public DocumentoTestataMG Parent
		{
			get
			{
                return ((IEntity)this).ParentEntity as DocumentoTestataMG;
			}

			// With default DataContract ordering, which is alphabetical, DittaCg18 and NumregCo99
			// are read before Parent. During deserialization they are therefore set while Parent
			// is still null and go through the branch that also updates CurrentKey.
			internal set
			{
                // Reassigning the same parent is a no-op, so company and registration number are
                // copied only when the parent actually changes.
                if (!object.Equals(value, ((IEntity)this).ParentEntity))
                {
                    // Changing fires while the old parent is still attached and the copied fields
                    // still hold its values.
                    this.OnPropertyChanging("Parent");
                    ((IEntity)this).ParentEntity = value;
                    // These copies read through this.Parent, so ParentEntity must already hold the
                    // new parent. Because Parent is now non-null, both private setters take their
                    // else branch. They only refresh the stored fields, raise no notification of
                    // their own and leave CurrentKey untouched; the Parent notifications around
                    // them stand for the change. Setting Parent to null copies nothing. The fields
                    // keep the values copied at the last attach, and the getters switch from
                    // reading the parent to reading those copies.
                    if (value != null)
                    {
                        // Unboxing to decimal throws if the parent's Ditta is null or not a boxed
                        // decimal. By then ParentEntity has already been replaced and
                        // OnPropertyChanging has fired, so the new parent stays attached and no
                        // Changed notification follows.
                        this.DittaCg18 = (decimal)this.Parent.GetPropertyValue("Ditta");
                        this.NumregCo99 = (string)this.Parent.GetPropertyValue("NumReg");
                    }

                    // Changed fires after the copies are in place, so a listener reacting to it
                    // reads the new parent's company and registration number.
                    this.OnPropertyChanged("Parent");
                }
			}
		}
        #endregion

        #region Methods
        /// <summary>
        /// Must be overridden with comparison between sets of properties instead that identity.
        /// </summary>
        public override bool Equals(object obj)
        {
            // Check equals of common parts
            if (!base.Equals(obj))
            {
                // If the common part compared by the base class differs, nothing else is compared.
                return false;
            }

            // The direct cast throws InvalidCastException for an obj of another type. It relies on
            // base.Equals having already returned false for such objects.
            var other = (DocumentoTestataEstesaMG)obj;
            #region Campi chiave del dominio.
            // Only the key fields take part here. Two records with the same company, registration
            // number and Prog are equal even if every text, date, flag and number differs. The
            // values come through the getters, so an attached record compares its parent's Ditta
            // and NumReg, not its own stored copies.
            if (!object.Equals(this.DittaCg18, other.DittaCg18) || !object.Equals(this.NumregCo99, other.NumregCo99) || !object.Equals(this.Prog, other.Prog))
            {
                return false;
            }
            #endregion

            // A check from the base class can still reject a match that the key fields allowed.
            if (!this.CustomEqualityEvaluationForAddedItems(other))
            {
                return false;
            }

            // A subclass implementing ICanExtendEntityEquals can add fields to the comparison.
            // Whatever ExtendEquals compares must also feed ExtendGetHashCode, which GetHashCode
            // mixes in, or equal records could hash differently.
            var comparer = this as ICanExtendEntityEquals<DocumentoTestataEstesaMG>;
            if (comparer != null)
            {
                // The extension decides the final result only after the key fields and the base
                // checks have matched.
                return comparer.ExtendEquals(other);
            }

            return true;
        }

        /// <summary>
        /// Calculates entity hash code. (Must be overridden with comparison between sets of properties.)
        /// </summary> 
        public override int GetHashCode()
        {
            int hashcode;
            #region Campi chiave del dominio.
            // The hash uses the same key fields as Equals, read through the same getters, and a
            // null NumReg contributes 0. Because the parts are XORed, Ditta 1 with Prog 2 and
            // Ditta 2 with Prog 1 hash alike when NumReg matches. Equal Ditta and Prog, both 3 for
            // example, cancel out and leave only the NumReg hash; Equals still tells such records
            // apart. The hash changes whenever Prog changes, or the parent or its Ditta and NumReg
            // change. So a record must not be re-keyed while it sits in a hash-based collection.
            hashcode = this.DittaCg18.GetHashCode() ^ (this.NumregCo99 != null ? this.NumregCo99.GetHashCode() : 0) ^ this.Prog.GetHashCode();
            #endregion

            var extendedHashCode = this as ICanExtendEntityEquals<DocumentoTestataEstesaMG>;
            if (extendedHashCode != null)
            {
                return hashcode ^ extendedHashCode.ExtendGetHashCode();
            }

            return hashcode;
        }

        /// <summary>
        /// The casts to object make the null tests plain reference comparisons. Writing obj != null
        /// directly would call this operator again and recurse without end.
        /// </summary>
        public static bool operator ==(DocumentoTestataEstesaMG obj, DocumentoTestataEstesaMG other)
        {
            if ((object)obj != null)
            {
                // A non-null left side delegates to Equals, so == follows key equality, not
                // reference identity.
                return (obj.Equals(other));
            }
            else
            {
                // A null left side is equal only to a null right side.
                return ((object)other == null);
            }
        }

        public static bool operator !=(DocumentoTestataEstesaMG obj, DocumentoTestataEstesaMG other)
        {
            // Defined through == so that the two operators can never disagree.
            return !(obj == other);
        }

        /// <summary>
        /// Create a new instance of class <see cref="DocumentoTestataEstesaMGKey"/>
        /// </summary>
        public override IEntityKey CreateKey()
        {
            // The key built here receives no entity. The overload below passes the entity to the
            // base constructor.
            return new DocumentoTestataEstesaMGKey();
        }

        /// <summary>
        /// Create a new instance of class <see cref="DocumentoTestataEstesaMGKey"/>
        /// </summary>
        public override IEntityKey CreateKey(IEntity currentEntity)
        {
            // The cast throws if currentEntity is not a DocumentoTestataEstesaMG. A null
            // currentEntity passes the cast and reaches the base constructor as null.
            return new DocumentoTestataEstesaMGKey((DocumentoTestataEstesaMG)currentEntity);
        }

        #endregion

        #region Nested Class DocumentoTestataEstesaMGKey
        /// <summary>
	   /// Identifies an instance of the entity <see cref="DocumentoTestataEstesaMG">Document Testata Estesa</see>.
	   /// </summary>
		[DataContract(IsReference=true)]
        public class DocumentoTestataEstesaMGKey : BaseKey
        {
            #region Fields

            /// <summary>
            /// These fields answer reads only while the key has no EntityOwner. With an owner,
            /// every key property reads from the entity and also writes into it.
            /// </summary>
            private decimal _dittaCg18;
            private string _numregCo99;
            private decimal _prog;

            #endregion

            #region Constructor

            /// <summary>
            /// Create a new instance of class <see cref="DocumentoTestataEstesaMGKey"/>
            /// </summary>
            public DocumentoTestataEstesaMGKey() : base()
            {
            }

            /// <summary>
            /// Create a new instance of class <see cref="DocumentoTestataEstesaMGKey"/>
            /// </summary>
            public DocumentoTestataEstesaMGKey(DocumentoTestataEstesaMG currentEntity) : base(currentEntity)
            {
            }

            #endregion

            #region Key properties

            #region DittaCg18

            /// <summary>
            /// Get or set Ditta value.
            /// </summary>
			[DataMember]
            public decimal DittaCg18
            {
                get
                {
                    // With an owner, the key holds no value of its own and reports the entity's
                    // current company. That company itself comes from the parent when one is
                    // attached.
                    if (this.EntityOwner != null)
                    {
                        return ((DocumentoTestataEstesaMG)this.EntityOwner).DittaCg18;
                    }
                    return this._dittaCg18;
                }

                set
                {
                    // The field is written even when an owner exists, so the key still has the
                    // value if it is read without an owner.
                    this._dittaCg18 = value;
                    // The entity's DittaCg18 setter is private and is reachable here only because
                    // this key class is nested. If the entity has a parent, that setter just
                    // stores its field while the getter keeps returning the parent's company.
                    // Setting the company through the key of an attached record therefore has no
                    // visible effect.
                    if (this.EntityOwner != null)
                    {
                        ((DocumentoTestataEstesaMG)this.EntityOwner).DittaCg18 = value;
                    }
                }
            }
            #endregion

            #region NumregCo99

            /// <summary>
            /// Get or set NumReg value.
            /// </summary>
			[DataMember]
            public string NumregCo99
            {
                get
                {
                    if (this.EntityOwner != null)
                    {
                        return ((DocumentoTestataEstesaMG)this.EntityOwner).NumregCo99;
                    }
                    return this._numregCo99;
                }

                set
                {
                    // As for the company: on an attached record the entity's getter keeps
                    // returning the parent's NumReg, so this write only changes stored copies.
                    this._numregCo99 = value;
                    if (this.EntityOwner != null)
                    {
                        ((DocumentoTestataEstesaMG)this.EntityOwner).NumregCo99 = value;
                    }
                }
            }
            #endregion

            #region Prog

            /// <summary>
            /// Get or set Prog value.
            /// </summary>
			[DataMember]
            public decimal Prog
            {
                get
                {
                    if (this.EntityOwner != null)
                    {
                        return ((DocumentoTestataEstesaMG)this.EntityOwner).Prog;
                    }
                    return this._prog;
                }

                set
                {
                    // Writing Prog through the key goes to the entity's public Prog setter. That
                    // setter notifies but does not write back to the key, so there is no round
                    // trip.
                    this._prog = value;
                    if (this.EntityOwner != null)
                    {
                        ((DocumentoTestataEstesaMG)this.EntityOwner).Prog = value;
                    }
                }
            }
            #endregion

            #endregion

        }
        #endregion

        #region Entity information and metadata

        #region Class DatabaseInformations

        /// <summary>
        /// These constants name the table and the column behind each property. Renaming a property
        /// does not rename its column, and these strings must keep matching the database schema.
        /// The Informations class below holds the property names as strings, and those must match
        /// the names passed to OnPropertyChanging and OnPropertyChanged.
        /// </summary>
        public static class DatabaseInformations
        {
            /// <summary>
            /// Informazioni sulla tabella sul DB
            /// </summary>
			public const string TableName = "DO20_DOCTESTAEST";

            /// <summary>
            /// Informazioni sulla colonna DB per l'entità Alfst1 : AlfSt1
            /// </summary>
            /// <remarks>
            /// Alfa Struttura 1
            /// </remarks>
            public const string Alfst1 = "DO20_ALFST1";
            /// <summary>
            /// Informazioni sulla colonna DB per l'entità Alfst10 : AlfSt10
            /// </summary>
            /// <remarks>
            /// Alfa Struttura 10
            /// </remarks>
            public const string Alfst10 = "DO20_ALFST10";
            /// <summary>
            /// Informazioni sulla colonna DB per l'entità Alfst11 : AlfSt11
            /// </summary>
            /// <remarks>
            /// Alfa Struttura 11
            /// </remarks>
            public const string Alfst11 = "DO20_ALFST11";
            /// <summary>
            /// Informazioni sulla colonna DB per l'entità Alfst12 : AlfSt12
            /// </summary>
            /// <remarks>
            /// Alfa Struttura 12
            /// </remarks>
            public const string Alfst12 = "DO20_ALFST12";
            /// <summary>
            /// Informazioni sulla colonna DB per l'entità Alfst2 : AlfSt2
            /// </summary>
            /// <remarks>
            /// Alfa Struttura 2
            /// </remarks>
            public const string Alfst2 = "DO20_ALFST2";
            /// <summary>
            /// Informazioni sulla colonna DB per l'entità Alfst3 : AlfSt3
            /// </summary>
            /// <remarks>
            /// Alfa Struttura 3
            /// </remarks>
            public const string Alfst3 = "DO20_ALFST3";
            /// <summary>
            /// Informazioni sulla colonna DB per l'entità Alfst4 : AlfSt4
            /// </summary>
            /// <remarks>
            /// Alfa Struttura 4
            /// </remarks>
            public const string Alfst4 = "DO20_ALFST4";
            /// <summary>
            /// Informazioni sulla colonna DB per l'entità Alfst5 : AlfSt5
            /// </summary>
            /// <remarks>
            /// Alfa Struttura 5
            /// </remarks>
            public const string Alfst5 = "DO20_ALFST5";
            /// <summary>
            /// Informazioni sulla colonna DB per l'entità Alfst6 : AlfSt6
            /// </summary>
            /// <remarks>
            /// Alfa Struttura 6
            /// </remarks>
            public const string Alfst6 = "DO20_ALFST6";
            /// <summary>
            /// Informazioni sulla colonna DB per l'entità Alfst7 : AlfSt7
            /// </summary>
            /// <remarks>
            /// Alfa Struttura 7
            /// </remarks>
            public const string Alfst7 = "DO20_ALFST7";
            /// <summary>
            /// Informazioni sulla colonna DB per l'entità Alfst8 : AlfSt8
            /// </summary>
            /// <remarks>
            /// Alfa Struttura 8
            /// </remarks>
            public const string Alfst8 = "DO20_ALFST8";
            /// <summary>
            /// Informazioni sulla colonna DB per l'entità Alfst9 : AlfSt9
            /// </summary>
            /// <remarks>
            /// Alfa Struttura 9
            /// </remarks>
            public const string Alfst9 = "DO20_ALFST9";
            /// <summary>
            /// Informazioni sulla colonna DB per l'entità Datast1 : DataSt1
            /// </summary>
            /// <remarks>
            /// Data Struttura 1
            /// </remarks>
            public const string Datast1 = "DO20_DATAST1";
            /// <summary>
            /// Informazioni sulla colonna DB per l'entità Datast2 : DataSt2
            /// </summary>
            /// <remarks>
            /// Data Struttura 2
            /// </remarks>
            public const string Datast2 = "DO20_DATAST2";
            /// <summary>
            /// Informazioni sulla colonna DB per l'entità Datast3 : DataSt3
            /// </summary>
            /// <remarks>
            /// Data Struttura 3
            /// </remarks>
            public const string Datast3 = "DO20_DATAST3";
            /// <summary>
            /// Informazioni sulla colonna DB per l'entità Datast4 : DataSt4
            /// </summary>
            /// <remarks>
            /// Data Struttura 4
            /// </remarks>
            public const string Datast4 = "DO20_DATAST4";
            /// <summary>
            /// Informazioni sulla colonna DB per l'entità Datast5 : DataSt5
            /// </summary>
            /// <remarks>
            /// Data Struttura 5
            /// </remarks>
            public const string Datast5 = "DO20_DATAST5";
            /// <summary>
            /// Informazioni sulla colonna DB per l'entità Datast6 : DataSt6
            /// </summary>
            /// <remarks>
            /// Data Struttura 6
            /// </remarks>
            public const string Datast6 = "DO20_DATAST6";
            /// <summary>
            /// Informazioni sulla colonna DB per l'entità DittaCg18 : Ditta
            /// </summary>
            public const string DittaCg18 = "DO20_DITTA_CG18";
            /// <summary>
            /// Informazioni sulla colonna DB per l'entità FlgSt1 : FlgSt1
            /// </summary>
            /// <remarks>
            /// Flag Struttura 1
            /// </remarks>
            public const string FlgSt1 = "DO20_FLGST1";
            /// <summary>
            /// Informazioni sulla colonna DB per l'entità FlgSt2 : FlgSt2
            /// </summary>
            /// <remarks>
            /// Flag Struttura 2
            /// </remarks>
            public const string FlgSt2 = "DO20_FLGST2";
            /// <summary>
            /// Informazioni sulla colonna DB per l'entità FlgSt3 : FlgSt3
            /// </summary>
            /// <remarks>
            /// Flag Struttura 3
            /// </remarks>
            public const string FlgSt3 = "DO20_FLGST3";
            /// <summary>
            /// Informazioni sulla colonna DB per l'entità FlgSt4 : FlgSt4
            /// </summary>
            /// <remarks>
            /// Flag Struttura 4
            /// </remarks>
            public const string FlgSt4 = "DO20_FLGST4";
            /// <summary>
            /// Informazioni sulla colonna DB per l'entità IdmediaCg99 : IdMedia
            /// </summary>
            public const string IdmediaCg99 = "DO20_IDMEDIA_CG99";
            /// <summary>
            /// Informazioni sulla colonna DB per l'entità IndSt1 : IndSt1
            /// </summary>
            /// <remarks>
            /// Indicatore Struttura 1
            /// </remarks>
            public const string IndSt1 = "DO20_INDST1";
            /// <summary>
            /// Informazioni sulla colonna DB per l'entità IndSt2 : IndSt2
            /// </summary>
            /// <remarks>
            /// Indicatore Struttura 2
            /// </remarks>
            public const string IndSt2 = "DO20_INDST2";
            /// <summary>
            /// Informazioni sulla colonna DB per l'entità NumregCo99 : NumReg
            /// </summary>
            public const string NumregCo99 = "DO20_NUMREG_CO99";
            /// <summary>
            /// Informazioni sulla colonna DB per l'entità Numst1 : NumSt1
            /// </summary>
            /// <remarks>
            /// Numerico Struttura 1
            /// </remarks>
            public const string Numst1 = "DO20_NUMST1";
            /// <summary>
            /// Informazioni sulla colonna DB per l'entità Numst10 : NumSt10
            /// </summary>
            /// <remarks>
            /// Numerico Struttura 10
            /// </remarks>
            public const string Numst10 = "DO20_NUMST10";
            /// <summary>
            /// Informazioni sulla colonna DB per l'entità Numst11 : NumSt11
            /// </summary>
            /// <remarks>
            /// Numerico Struttura 11
            /// </remarks>
            public const string Numst11 = "DO20_NUMST11";
            /// <summary>
            /// Informazioni sulla colonna DB per l'entità Numst12 : NumSt12
            /// </summary>
            /// <remarks>
            /// Numerico Struttura 12
            /// </remarks>
            public const string Numst12 = "DO20_NUMST12";
            /// <summary>
            /// Informazioni sulla colonna DB per l'entità Numst2 : NumSt2
            /// </summary>
            /// <remarks>
            /// Numerico Struttura 2
            /// </remarks>
            public const string Numst2 = "DO20_NUMST2";
            /// <summary>
            /// Informazioni sulla colonna DB per l'entità Numst3 : NumSt3
            /// </summary>
            /// <remarks>
            /// Numerico Struttura 3
            /// </remarks>
            public const string Numst3 = "DO20_NUMST3";
            /// <summary>
            /// Informazioni sulla colonna DB per l'entità Numst4 : NumSt4
            /// </summary>
            /// <remarks>
            /// Numerico Struttura 4
            /// </remarks>
            public const string Numst4 = "DO20_NUMST4";
            /// <summary>
            /// Informazioni sulla colonna DB per l'entità Numst5 : NumSt5
            /// </summary>
            /// <remarks>
            /// Numerico Struttura 5
            /// </remarks>
            public const string Numst5 = "DO20_NUMST5";
            /// <summary>
            /// Informazioni sulla colonna DB per l'entità Numst6 : NumSt6
            /// </summary>
            /// <remarks>
            /// Numerico Struttura 6
            /// </remarks>
            public const string Numst6 = "DO20_NUMST6";
            /// <summary>
            /// Informazioni sulla colonna DB per l'entità Numst7 : NumSt7
            /// </summary>
            /// <remarks>
            /// Numerico Struttura 7
            /// </remarks>
            public const string Numst7 = "DO20_NUMST7";
            /// <summary>
            /// Informazioni sulla colonna DB per l'entità Numst8 : NumSt8
            /// </summary>
            /// <remarks>
            /// Numerico Struttura 8
            /// </remarks>
            public const string Numst8 = "DO20_NUMST8";
            /// <summary>
            /// Informazioni sulla colonna DB per l'entità Numst9 : NumSt9
            /// </summary>
            /// <remarks>
            /// Numerico Struttura 9
            /// </remarks>
            public const string Numst9 = "DO20_NUMST9";
            /// <summary>
            /// Informazioni sulla colonna DB per l'entità Prog : DO20_PROG
            /// </summary>
            /// <remarks>
            /// Progressivo
            /// </remarks>
            public const string Prog = "DO20_PROG";
        }
        #endregion

        #region Class Informations

        /// <summary>
        /// Rappresenta informazioni/metadati sull'entità Documento Testata Estesa.
        /// </summary>
        public static class Informations
        {
            /// <summary>
            /// Nome dell'entità
            /// </summary>
			public const string EntityName = "DocumentoTestataEstesaMG";

            /// <summary>
            /// Nome del set
            /// </summary>
			public const string EntitySetName = "DocumentoTestataEstesaMGSet";

            #region Attributes

            #region Alfst1
			/// <summary>
			/// Informazioni/Metadati sugli attributi dell'entità.
			/// </summary>
			/// <remarks>
			/// Alfa Struttura 1
			/// </remarks>
			public const string Alfst1 = "Alfst1";
            #endregion

            #region Alfst10
			/// <summary>
			/// Informazioni/Metadati sugli attributi dell'entità.
			/// </summary>
			/// <remarks>
			/// Alfa Struttura 10
			/// </remarks>
			public const string Alfst10 = "Alfst10";
            #endregion

            #region Alfst11
			/// <summary>
			/// Informazioni/Metadati sugli attributi dell'entità.
			/// </summary>
			/// <remarks>
			/// Alfa Struttura 11
			/// </remarks>
			public const string Alfst11 = "Alfst11";
            #endregion

            #region Alfst12
			/// <summary>
			/// Informazioni/Metadati sugli attributi dell'entità.
			/// </summary>
			/// <remarks>
			/// Alfa Struttura 12
			/// </remarks>
			public const string Alfst12 = "Alfst12";
            #endregion

            #region Alfst2
			/// <summary>
			/// Informazioni/Metadati sugli attributi dell'entità.
			/// </summary>
			/// <remarks>
			/// Alfa Struttura 2
			/// </remarks>
			public const string Alfst2 = "Alfst2";
            #endregion

            #region Alfst3
			/// <summary>
			/// Informazioni/Metadati sugli attributi dell'entità.
			/// </summary>
			/// <remarks>
			/// Alfa Struttura 3
			/// </remarks>
			public const string Alfst3 = "Alfst3";
            #endregion

            #region Alfst4
			/// <summary>
			/// Informazioni/Metadati sugli attributi dell'entità.
			/// </summary>
			/// <remarks>
			/// Alfa Struttura 4
			/// </remarks>
			public const string Alfst4 = "Alfst4";
            #endregion

            #region Alfst5
			/// <summary>
			/// Informazioni/Metadati sugli attributi dell'entità.
			/// </summary>
			/// <remarks>
			/// Alfa Struttura 5
			/// </remarks>
			public const string Alfst5 = "Alfst5";
            #endregion

            #region Alfst6
			/// <summary>
			/// Informazioni/Metadati sugli attributi dell'entità.
			/// </summary>
			/// <remarks>
			/// Alfa Struttura 6
			/// </remarks>
			public const string Alfst6 = "Alfst6";
            #endregion

            #region Alfst7
			/// <summary>
			/// Informazioni/Metadati sugli attributi dell'entità.
			/// </summary>
			/// <remarks>
			/// Alfa Struttura 7
			/// </remarks>
			public const string Alfst7 = "Alfst7";
            #endregion

            #region Alfst8
			/// <summary>
			/// Informazioni/Metadati sugli attributi dell'entità.
			/// </summary>
			/// <remarks>
			/// Alfa Struttura 8
			/// </remarks>
			public const string Alfst8 = "Alfst8";
            #endregion

            #region Alfst9
			/// <summary>
			/// Informazioni/Metadati sugli attributi dell'entità.
			/// </summary>
			/// <remarks>
			/// Alfa Struttura 9
			/// </remarks>
			public const string Alfst9 = "Alfst9";
            #endregion

            #region Datast1
			/// <summary>
			/// Informazioni/Metadati sugli attributi dell'entità.
			/// </summary>
			/// <remarks>
			/// Data Struttura 1
			/// </remarks>
			public const string Datast1 = "Datast1";
            #endregion

            #region Datast2
			/// <summary>
			/// Informazioni/Metadati sugli attributi dell'entità.
			/// </summary>
			/// <remarks>
			/// Data Struttura 2
			/// </remarks>
			public const string Datast2 = "Datast2";
            #endregion

            #region Datast3
			/// <summary>
			/// Informazioni/Metadati sugli attributi dell'entità.
			/// </summary>
			/// <remarks>
			/// Data Struttura 3
			/// </remarks>
			public const string Datast3 = "Datast3";
            #endregion

            #region Datast4
			/// <summary>
			/// Informazioni/Metadati sugli attributi dell'entità.
			/// </summary>
			/// <remarks>
			/// Data Struttura 4
			/// </remarks>
			public const string Datast4 = "Datast4";
            #endregion

            #region Datast5
			/// <summary>
			/// Informazioni/Metadati sugli attributi dell'entità.
			/// </summary>
			/// <remarks>
			/// Data Struttura 5
			/// </remarks>
			public const string Datast5 = "Datast5";
            #endregion

            #region Datast6
			/// <summary>
			/// Informazioni/Metadati sugli attributi dell'entità.
			/// </summary>
			/// <remarks>
			/// Data Struttura 6
			/// </remarks>
			public const string Datast6 = "Datast6";
            #endregion

            #region DittaCg18
			/// <summary>
			/// Informazioni/Metadati sugli attributi dell'entità.
			/// </summary>
			public const string DittaCg18 = "DittaCg18";
            #endregion

            #region FlgSt1
			/// <summary>
			/// Informazioni/Metadati sugli attributi dell'entità.
			/// </summary>
			/// <remarks>
			/// Flag Struttura 1
			/// </remarks>
			public const string FlgSt1 = "FlgSt1";
            #endregion

            #region FlgSt2
			/// <summary>
			/// Informazioni/Metadati sugli attributi dell'entità.
			/// </summary>
			/// <remarks>
			/// Flag Struttura 2
			/// </remarks>
			public const string FlgSt2 = "FlgSt2";
            #endregion

            #region FlgSt3
			/// <summary>
			/// Informazioni/Metadati sugli attributi dell'entità.
			/// </summary>
			/// <remarks>
			/// Flag Struttura 3
			/// </remarks>
			public const string FlgSt3 = "FlgSt3";
            #endregion

            #region FlgSt4
			/// <summary>
			/// Informazioni/Metadati sugli attributi dell'entità.
			/// </summary>
			/// <remarks>
			/// Flag Struttura 4
			/// </remarks>
			public const string FlgSt4 = "FlgSt4";
            #endregion

            #region IdmediaCg99
			/// <summary>
			/// Informazioni/Metadati sugli attributi dell'entità.
			/// </summary>
			public const string IdmediaCg99 = "IdmediaCg99";
            #endregion

            #region IndSt1
			/// <summary>
			/// Informazioni/Metadati sugli attributi dell'entità.
			/// </summary>
			/// <remarks>
			/// Indicatore Struttura 1
			/// </remarks>
			public const string IndSt1 = "IndSt1";
            #endregion

            #region IndSt2
			/// <summary>
			/// Informazioni/Metadati sugli attributi dell'entità.
			/// </summary>
			/// <remarks>
			/// Indicatore Struttura 2
			/// </remarks>
			public const string IndSt2 = "IndSt2";
            #endregion

            #region NumregCo99
			/// <summary>
			/// Informazioni/Metadati sugli attributi dell'entità.
			/// </summary>
			public const string NumregCo99 = "NumregCo99";
            #endregion

            #region Numst1
			/// <summary>
			/// Informazioni/Metadati sugli attributi dell'entità.
			/// </summary>
			/// <remarks>
			/// Numerico Struttura 1
			/// </remarks>
			public const string Numst1 = "Numst1";
            #endregion

            #region Numst10
			/// <summary>
			/// Informazioni/Metadati sugli attributi dell'entità.
			/// </summary>
			/// <remarks>
			/// Numerico Struttura 10
			/// </remarks>
			public const string Numst10 = "Numst10";
            #endregion

            #region Numst11
			/// <summary>
			/// Informazioni/Metadati sugli attributi dell'entità.
			/// </summary>
			/// <remarks>
			/// Numerico Struttura 11
			/// </remarks>
			public const string Numst11 = "Numst11";
            #endregion

            #region Numst12
			/// <summary>
			/// Informazioni/Metadati sugli attributi dell'entità.
			/// </summary>
			/// <remarks>
			/// Numerico Struttura 12
			/// </remarks>
			public const string Numst12 = "Numst12";
            #endregion

            #region Numst2
			/// <summary>
			/// Informazioni/Metadati sugli attributi dell'entità.
			/// </summary>
			/// <remarks>
			/// Numerico Struttura 2
			/// </remarks>
			public const string Numst2 = "Numst2";
            #endregion

            #region Numst3
			/// <summary>
			/// Informazioni/Metadati sugli attributi dell'entità.
			/// </summary>
			/// <remarks>
			/// Numerico Struttura 3
			/// </remarks>
			public const string Numst3 = "Numst3";
            #endregion

            #region Numst4
			/// <summary>
			/// Informazioni/Metadati sugli attributi dell'entità.
			/// </summary>
			/// <remarks>
			/// Numerico Struttura 4
			/// </remarks>
			public const string Numst4 = "Numst4";
            #endregion

            #region Numst5
			/// <summary>
			/// Informazioni/Metadati sugli attributi dell'entità.
			/// </summary>
			/// <remarks>
			/// Numerico Struttura 5
			/// </remarks>
			public const string Numst5 = "Numst5";
            #endregion

            #region Numst6
			/// <summary>
			/// Informazioni/Metadati sugli attributi dell'entità.
			/// </summary>
			/// <remarks>
			/// Numerico Struttura 6
			/// </remarks>
			public const string Numst6 = "Numst6";
            #endregion

            #region Numst7
			/// <summary>
			/// Informazioni/Metadati sugli attributi dell'entità.
			/// </summary>
			/// <remarks>
			/// Numerico Struttura 7
			/// </remarks>
			public const string Numst7 = "Numst7";
            #endregion

            #region Numst8
			/// <summary>
			/// Informazioni/Metadati sugli attributi dell'entità.
			/// </summary>
			/// <remarks>
			/// Numerico Struttura 8
			/// </remarks>
			public const string Numst8 = "Numst8";
            #endregion

            #region Numst9
			/// <summary>
			/// Informazioni/Metadati sugli attributi dell'entità.
			/// </summary>
			/// <remarks>
			/// Numerico Struttura 9
			/// </remarks>
			public const string Numst9 = "Numst9";
            #endregion

            #region Prog
			/// <summary>
			/// Informazioni/Metadati sugli attributi dell'entità.
			/// </summary>
			/// <remarks>
			/// Progressivo
			/// </remarks>
			public const string Prog = "Prog";
            #endregion

            #endregion

            #region Relations

            #region Parent
			/// <summary>
			/// Informazioni/Metadati sulle relazioni della entità
			/// </summary>
            /// <remarks>
			/// Il nome in questa classe è in funzione del tipo di relazione tra i due "Business Object": DOCUMENTOTESTATAMG -(1:1)- DOCUMENTOTESTATAESTESAMG
			/// </remarks>
			public const string Parent = "Parent";
            #endregion

            #endregion

        }
        #endregion

        #endregion

        #endregion

    }
    #endregion
}
