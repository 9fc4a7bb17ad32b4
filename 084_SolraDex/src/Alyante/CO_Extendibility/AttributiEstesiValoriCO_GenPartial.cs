/*
 * Holds the stored state of one extended-attribute value row: a Guid key, two type ids, thirty
 * short-text slots (Alf), thirty nullable dates (Data), ten long-text slots (Note), thirty
 * nullable decimals (Num) and two navigation references. Every scalar setter compares with
 * Object.Equals, then raises OnPropertyChanging, stores the value and raises OnPropertyChanged, so
 * writing an equal value raises nothing. All scalar setters except Co5lGuid's are internal or
 * private, so code outside the assembly reaches the slots by name through the indexer in the
 * ExtensibleEntity partial. The two navigation setters keep IdstipoCo5h and IdtipoCo5a in step,
 * and equality and hashing rest on Co5lGuid.
 */
using System;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.Shared.Diagnostics;
using SolraDex.Alyante.CO_Extendibility;

namespace SolraDex.Alyante.CO_Extendibility
{
    public partial class AttributiEstesiValoriCO
    {
        /// <summary>
        /// The backing fields are declared in string-sorted name order, which has no effect on
        /// behavior. The thirty Alf fields hold short texts and start as null.
        /// </summary>
        private string _alf1;
        private string _alf10;
        private string _alf11;
        private string _alf12;
        private string _alf13;
        private string _alf14;
        private string _alf15;
        private string _alf16;
        private string _alf17;
        private string _alf18;
        private string _alf19;
        private string _alf2;
        private string _alf20;
        private string _alf21;
        private string _alf22;
        private string _alf23;
        private string _alf24;
        private string _alf25;
        private string _alf26;
        private string _alf27;
        private string _alf28;
        private string _alf29;
        private string _alf3;
        private string _alf30;
        private string _alf4;
        private string _alf5;
        private string _alf6;
        private string _alf7;
        private string _alf8;
        private string _alf9;
        /// <summary>
        /// Set to a fresh Guid by PartialConstructor, so after the public constructor it differs
        /// from Guid.Empty unless a caller assigns it.
        /// </summary>
        private System.Guid _co5lGuid;
        /// <summary>
        /// Thirty nullable dates, each null until set.
        /// </summary>
        private System.Nullable<DateTime> _data1;
        private System.Nullable<DateTime> _data10;
        private System.Nullable<DateTime> _data11;
        private System.Nullable<DateTime> _data12;
        private System.Nullable<DateTime> _data13;
        private System.Nullable<DateTime> _data14;
        private System.Nullable<DateTime> _data15;
        private System.Nullable<DateTime> _data16;
        private System.Nullable<DateTime> _data17;
        private System.Nullable<DateTime> _data18;
        private System.Nullable<DateTime> _data19;
        private System.Nullable<DateTime> _data2;
        private System.Nullable<DateTime> _data20;
        private System.Nullable<DateTime> _data21;
        private System.Nullable<DateTime> _data22;
        private System.Nullable<DateTime> _data23;
        private System.Nullable<DateTime> _data24;
        private System.Nullable<DateTime> _data25;
        private System.Nullable<DateTime> _data26;
        private System.Nullable<DateTime> _data27;
        private System.Nullable<DateTime> _data28;
        private System.Nullable<DateTime> _data29;
        private System.Nullable<DateTime> _data3;
        private System.Nullable<DateTime> _data30;
        private System.Nullable<DateTime> _data4;
        private System.Nullable<DateTime> _data5;
        private System.Nullable<DateTime> _data6;
        private System.Nullable<DateTime> _data7;
        private System.Nullable<DateTime> _data8;
        private System.Nullable<DateTime> _data9;
        /// <summary>
        /// Changes only through the private setter, which the SottoTipo setter calls. It is 0 while
        /// no subtype is set.
        /// </summary>
        private int _idstipoCo5h;
        /// <summary>
        /// Changes only through the private setter, which the Tipo setter calls. RootDescriptor
        /// selects the attribute configuration by this value.
        /// </summary>
        private short _idtipoCo5a;
        /// <summary>
        /// Ten long-text fields, each null until set.
        /// </summary>
        private string _note1;
        private string _note10;
        private string _note2;
        private string _note3;
        private string _note4;
        private string _note5;
        private string _note6;
        private string _note7;
        private string _note8;
        private string _note9;
        /// <summary>
        /// Thirty nullable decimal fields, each null until set.
        /// </summary>
        private System.Nullable<decimal> _num1;
        private System.Nullable<decimal> _num10;
        private System.Nullable<decimal> _num11;
        private System.Nullable<decimal> _num12;
        private System.Nullable<decimal> _num13;
        private System.Nullable<decimal> _num14;
        private System.Nullable<decimal> _num15;
        private System.Nullable<decimal> _num16;
        private System.Nullable<decimal> _num17;
        private System.Nullable<decimal> _num18;
        private System.Nullable<decimal> _num19;
        private System.Nullable<decimal> _num2;
        private System.Nullable<decimal> _num20;
        private System.Nullable<decimal> _num21;
        private System.Nullable<decimal> _num22;
        private System.Nullable<decimal> _num23;
        private System.Nullable<decimal> _num24;
        private System.Nullable<decimal> _num25;
        private System.Nullable<decimal> _num26;
        private System.Nullable<decimal> _num27;
        private System.Nullable<decimal> _num28;
        private System.Nullable<decimal> _num29;
        private System.Nullable<decimal> _num3;
        private System.Nullable<decimal> _num30;
        private System.Nullable<decimal> _num4;
        private System.Nullable<decimal> _num5;
        private System.Nullable<decimal> _num6;
        private System.Nullable<decimal> _num7;
        private System.Nullable<decimal> _num8;
        private System.Nullable<decimal> _num9;
        /// <summary>
        /// Related subtype entity. The SottoTipo setter also copies its Idstipo value into
        /// _idstipoCo5h.
        /// </summary>
        private AttributiEstesiSottotipiCO _sottoTipo;
        /// <summary>
        /// Related type entity. The Tipo setter also copies its Idtipo value into _idtipoCo5a.
        /// </summary>
        private AttributiEstesiTipiCO _tipo;

        /// <summary>
        /// Registers AttributiEstesiValoriCO_Validations as the metadata type with TypeDescriptor
        /// once, before the type is first used. Data-annotation readers that go through
        /// TypeDescriptor then also see the attributes declared on that class.
        /// </summary>
        static AttributiEstesiValoriCO()
        {
            System.ComponentModel.TypeDescriptor.AddProviderTransparent(
                new System.ComponentModel.DataAnnotations.AssociatedMetadataTypeTypeDescriptionProvider(typeof(AttributiEstesiValoriCO), typeof(AttributiEstesiValoriCO_Validations)),
                typeof(AttributiEstesiValoriCO));
        }

        /// <summary>
        /// The Co5lGuid assignment inside PartialConstructor goes through its setter, so one
        /// changing/changed pair for Co5lGuid is raised during construction.
        /// </summary>
        public AttributiEstesiValoriCO()
        {
            PartialConstructor();
        }

        /// <summary>
        /// Key value, and the only scalar with a public setter. Guid comparison is by value.
        /// AttributiEstesiValoriCOKey writes here when its own Co5lGuid is set while it has an
        /// owner.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
        public System.Guid Co5lGuid
        {
            get
            {
                return _co5lGuid;
            }
            set
            {
                if ((Object.Equals(value, _co5lGuid) == false))
                {
                    OnPropertyChanging("Co5lGuid");
                    _co5lGuid = value;
                    OnPropertyChanged("Co5lGuid");
                }
            }
        }

        /// <summary>
        /// Subtype id mirrored from SottoTipo. The setter is private, so the value cannot drift
        /// from the navigation through direct writes from elsewhere.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
        [SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(10, 0)]
        internal int IdstipoCo5h
        {
            get
            {
                return _idstipoCo5h;
            }
            private set
            {
                if ((Object.Equals(value, _idstipoCo5h) == false))
                {
                    OnPropertyChanging("IdstipoCo5h");
                    _idstipoCo5h = value;
                    OnPropertyChanged("IdstipoCo5h");
                }
            }
        }

        /// <summary>
        /// Type id mirrored from Tipo. A change made after RootDescriptor has been cached does not
        /// change the configuration the indexer uses.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
        internal short IdtipoCo5a
        {
            get
            {
                return _idtipoCo5a;
            }
            private set
            {
                if ((Object.Equals(value, _idtipoCo5a) == false))
                {
                    OnPropertyChanging("IdtipoCo5a");
                    _idtipoCo5a = value;
                    OnPropertyChanged("IdtipoCo5a");
                }
            }
        }

        /// <summary>
        /// Column CO5L_NUM1. Object.Equals on decimals compares numeric value, so setting 1.00
        /// while 1.0 is stored raises nothing and keeps 1.0. ValidateType counts the characters of
        /// that stored form.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(17, 6)]
        public System.Nullable<decimal> Num1
        {
            get
            {
                return _num1;
            }
            internal set
            {
                if ((Object.Equals(value, _num1) == false))
                {
                    OnPropertyChanging("Num1");
                    _num1 = value;
                    OnPropertyChanged("Num1");
                }
            }
        }

        /// <summary>
        /// Column CO5L_NUM10. Assigning null clears the slot and raises the event pair only if a
        /// value was present.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(17, 6)]
        public System.Nullable<decimal> Num10
        {
            get
            {
                return _num10;
            }
            internal set
            {
                if ((Object.Equals(value, _num10) == false))
                {
                    OnPropertyChanging("Num10");
                    _num10 = value;
                    OnPropertyChanged("Num10");
                }
            }
        }

        /// <summary>
        /// Column CO5L_NUM2. When reached through the indexer, the incoming value has already been
        /// converted to decimal with Convert.ChangeType in the current culture.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(17, 6)]
        public System.Nullable<decimal> Num2
        {
            get
            {
                return _num2;
            }
            internal set
            {
                if ((Object.Equals(value, _num2) == false))
                {
                    OnPropertyChanging("Num2");
                    _num2 = value;
                    OnPropertyChanged("Num2");
                }
            }
        }

        /// <summary>
        /// Column CO5L_NUM3. The internal setter lets code in the same assembly write the slot
        /// directly, skipping the indexer's culture-based conversion.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(17, 6)]
        public System.Nullable<decimal> Num3
        {
            get
            {
                return _num3;
            }
            internal set
            {
                if ((Object.Equals(value, _num3) == false))
                {
                    OnPropertyChanging("Num3");
                    _num3 = value;
                    OnPropertyChanged("Num3");
                }
            }
        }

        /// <summary>
        /// Column CO5L_NUM4. The events carry the CLR name "Num4", which equals Informations.Num4.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(17, 6)]
        public System.Nullable<decimal> Num4
        {
            get
            {
                return _num4;
            }
            internal set
            {
                if ((Object.Equals(value, _num4) == false))
                {
                    OnPropertyChanging("Num4");
                    _num4 = value;
                    OnPropertyChanged("Num4");
                }
            }
        }

        /// <summary>
        /// Column CO5L_NUM5. When its descriptor is a currency type, ValidateType checks decimal
        /// places against Scale and text length against MaxLength.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(17, 6)]
        public System.Nullable<decimal> Num5
        {
            get
            {
                return _num5;
            }
            internal set
            {
                if ((Object.Equals(value, _num5) == false))
                {
                    OnPropertyChanging("Num5");
                    _num5 = value;
                    OnPropertyChanged("Num5");
                }
            }
        }

        /// <summary>
        /// Column CO5L_NUM6. When its descriptor is a range, the value is looked up in "N6" text
        /// form by ValidateIndicatoreCodifica.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(17, 6)]
        public System.Nullable<decimal> Num6
        {
            get
            {
                return _num6;
            }
            internal set
            {
                if ((Object.Equals(value, _num6) == false))
                {
                    OnPropertyChanging("Num6");
                    _num6 = value;
                    OnPropertyChanged("Num6");
                }
            }
        }

        /// <summary>
        /// Column CO5L_NUM7. Object.Equals of two nulls is true, so clearing an already empty slot
        /// raises nothing.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(17, 6)]
        public System.Nullable<decimal> Num7
        {
            get
            {
                return _num7;
            }
            internal set
            {
                if ((Object.Equals(value, _num7) == false))
                {
                    OnPropertyChanging("Num7");
                    _num7 = value;
                    OnPropertyChanged("Num7");
                }
            }
        }

        /// <summary>
        /// Column CO5L_NUM8. Reading through the indexer converts the stored decimal to the
        /// descriptor's SystemTypeName, which may differ from decimal.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(17, 6)]
        public System.Nullable<decimal> Num8
        {
            get
            {
                return _num8;
            }
            internal set
            {
                if ((Object.Equals(value, _num8) == false))
                {
                    OnPropertyChanging("Num8");
                    _num8 = value;
                    OnPropertyChanged("Num8");
                }
            }
        }

        /// <summary>
        /// Column CO5L_NUM9. Reached by configuration name only when some descriptor's database
        /// mapping points at this column.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(17, 6)]
        public System.Nullable<decimal> Num9
        {
            get
            {
                return _num9;
            }
            internal set
            {
                if ((Object.Equals(value, _num9) == false))
                {
                    OnPropertyChanging("Num9");
                    _num9 = value;
                    OnPropertyChanged("Num9");
                }
            }
        }

        /// <summary>
        /// Column CO5L_ALF1, capped at 40 characters by its attribute. Object.Equals on strings is
        /// ordinal and case-sensitive, so "abc" replacing "ABC" raises the event pair.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(40)]
        public string Alf1
        {
            get
            {
                return _alf1;
            }
            internal set
            {
                if ((Object.Equals(value, _alf1) == false))
                {
                    OnPropertyChanging("Alf1");
                    _alf1 = value;
                    OnPropertyChanged("Alf1");
                }
            }
        }

        /// <summary>
        /// Column CO5L_ALF10. Null and "" are different values here, so assigning "" to a null slot
        /// raises events, yet ValidateObbligatorio treats both as missing.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(40)]
        public string Alf10
        {
            get
            {
                return _alf10;
            }
            internal set
            {
                if ((Object.Equals(value, _alf10) == false))
                {
                    OnPropertyChanging("Alf10");
                    _alf10 = value;
                    OnPropertyChanged("Alf10");
                }
            }
        }

        /// <summary>
        /// Column CO5L_ALF11. ValidateType checks length against the descriptor's MaxLength, which
        /// can be tighter than the 40 declared here.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(40)]
        public string Alf11
        {
            get
            {
                return _alf11;
            }
            internal set
            {
                if ((Object.Equals(value, _alf11) == false))
                {
                    OnPropertyChanging("Alf11");
                    _alf11 = value;
                    OnPropertyChanged("Alf11");
                }
            }
        }

        /// <summary>
        /// Column CO5L_ALF12. Values written through the indexer are converted to string with the
        /// current culture, so a number 1.5 can be stored as "1,5" under an Italian culture.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(40)]
        public string Alf12
        {
            get
            {
                return _alf12;
            }
            internal set
            {
                if ((Object.Equals(value, _alf12) == false))
                {
                    OnPropertyChanging("Alf12");
                    _alf12 = value;
                    OnPropertyChanged("Alf12");
                }
            }
        }

        /// <summary>
        /// Column CO5L_ALF13. Within the assembly the internal setter can be called directly, and
        /// the indexer reaches it by reflection.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(40)]
        public string Alf13
        {
            get
            {
                return _alf13;
            }
            internal set
            {
                if ((Object.Equals(value, _alf13) == false))
                {
                    OnPropertyChanging("Alf13");
                    _alf13 = value;
                    OnPropertyChanged("Alf13");
                }
            }
        }

        /// <summary>
        /// Column CO5L_ALF14. A range-value descriptor matches this slot against range entries by
        /// its exact text.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(40)]
        public string Alf14
        {
            get
            {
                return _alf14;
            }
            internal set
            {
                if ((Object.Equals(value, _alf14) == false))
                {
                    OnPropertyChanging("Alf14");
                    _alf14 = value;
                    OnPropertyChanged("Alf14");
                }
            }
        }

        /// <summary>
        /// Column CO5L_ALF15. Trailing spaces are kept and count toward every length check.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(40)]
        public string Alf15
        {
            get
            {
                return _alf15;
            }
            internal set
            {
                if ((Object.Equals(value, _alf15) == false))
                {
                    OnPropertyChanging("Alf15");
                    _alf15 = value;
                    OnPropertyChanged("Alf15");
                }
            }
        }

        /// <summary>
        /// Column CO5L_ALF16. Events name the slot as "Alf16", not by its configured attribute
        /// name.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(40)]
        public string Alf16
        {
            get
            {
                return _alf16;
            }
            internal set
            {
                if ((Object.Equals(value, _alf16) == false))
                {
                    OnPropertyChanging("Alf16");
                    _alf16 = value;
                    OnPropertyChanged("Alf16");
                }
            }
        }

        /// <summary>
        /// Column CO5L_ALF17. Writing the same text again raises no events.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(40)]
        public string Alf17
        {
            get
            {
                return _alf17;
            }
            internal set
            {
                if ((Object.Equals(value, _alf17) == false))
                {
                    OnPropertyChanging("Alf17");
                    _alf17 = value;
                    OnPropertyChanged("Alf17");
                }
            }
        }

        /// <summary>
        /// Column CO5L_ALF18. A string reads back through the indexer converted to the descriptor's
        /// system type, so a slot holding "12" and configured as an integer returns 12.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(40)]
        public string Alf18
        {
            get
            {
                return _alf18;
            }
            internal set
            {
                if ((Object.Equals(value, _alf18) == false))
                {
                    OnPropertyChanging("Alf18");
                    _alf18 = value;
                    OnPropertyChanged("Alf18");
                }
            }
        }

        /// <summary>
        /// Column CO5L_ALF19. Null is the initial value, and a null mandatory value stops
        /// ValidatePropertyCustomWithDescriptor before its range and type checks.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(40)]
        public string Alf19
        {
            get
            {
                return _alf19;
            }
            internal set
            {
                if ((Object.Equals(value, _alf19) == false))
                {
                    OnPropertyChanging("Alf19");
                    _alf19 = value;
                    OnPropertyChanged("Alf19");
                }
            }
        }

        /// <summary>
        /// Column CO5L_ALF2. It comes after Alf19 only because of the string-sorted layout.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(40)]
        public string Alf2
        {
            get
            {
                return _alf2;
            }
            internal set
            {
                if ((Object.Equals(value, _alf2) == false))
                {
                    OnPropertyChanging("Alf2");
                    _alf2 = value;
                    OnPropertyChanged("Alf2");
                }
            }
        }

        /// <summary>
        /// Column CO5L_ALF20. Same 40-character attribute and change-notification rules as the
        /// other Alf slots.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(40)]
        public string Alf20
        {
            get
            {
                return _alf20;
            }
            internal set
            {
                if ((Object.Equals(value, _alf20) == false))
                {
                    OnPropertyChanging("Alf20");
                    _alf20 = value;
                    OnPropertyChanged("Alf20");
                }
            }
        }

        /// <summary>
        /// Column CO5L_ALF21. Assigning a value longer than 40 characters is not rejected by the
        /// setter; limits apply only when validation runs.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(40)]
        public string Alf21
        {
            get
            {
                return _alf21;
            }
            internal set
            {
                if ((Object.Equals(value, _alf21) == false))
                {
                    OnPropertyChanging("Alf21");
                    _alf21 = value;
                    OnPropertyChanged("Alf21");
                }
            }
        }

        /// <summary>
        /// Column CO5L_ALF22. Its changing event fires before the field changes and its changed
        /// event after, so handlers of the first still read the old value.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(40)]
        public string Alf22
        {
            get
            {
                return _alf22;
            }
            internal set
            {
                if ((Object.Equals(value, _alf22) == false))
                {
                    OnPropertyChanging("Alf22");
                    _alf22 = value;
                    OnPropertyChanged("Alf22");
                }
            }
        }

        /// <summary>
        /// Column CO5L_ALF23. A configuration name mapped to this column resolves here through
        /// DescriptorProvider.Instance.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(40)]
        public string Alf23
        {
            get
            {
                return _alf23;
            }
            internal set
            {
                if ((Object.Equals(value, _alf23) == false))
                {
                    OnPropertyChanging("Alf23");
                    _alf23 = value;
                    OnPropertyChanged("Alf23");
                }
            }
        }

        /// <summary>
        /// Column CO5L_ALF24. A descriptor with MaxLength 0 or less skips ValidateType's length
        /// check, leaving only the attribute's 40-character cap.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(40)]
        public string Alf24
        {
            get
            {
                return _alf24;
            }
            internal set
            {
                if ((Object.Equals(value, _alf24) == false))
                {
                    OnPropertyChanging("Alf24");
                    _alf24 = value;
                    OnPropertyChanged("Alf24");
                }
            }
        }

        /// <summary>
        /// Column CO5L_ALF25. Whitespace-only text passes the mandatory check.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(40)]
        public string Alf25
        {
            get
            {
                return _alf25;
            }
            internal set
            {
                if ((Object.Equals(value, _alf25) == false))
                {
                    OnPropertyChanging("Alf25");
                    _alf25 = value;
                    OnPropertyChanged("Alf25");
                }
            }
        }

        /// <summary>
        /// Column CO5L_ALF26. Null clears the slot and raises events when text was present.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(40)]
        public string Alf26
        {
            get
            {
                return _alf26;
            }
            internal set
            {
                if ((Object.Equals(value, _alf26) == false))
                {
                    OnPropertyChanging("Alf26");
                    _alf26 = value;
                    OnPropertyChanged("Alf26");
                }
            }
        }

        /// <summary>
        /// Column CO5L_ALF27. A write that converts to the same string through the indexer returns
        /// early without calling this setter.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(40)]
        public string Alf27
        {
            get
            {
                return _alf27;
            }
            internal set
            {
                if ((Object.Equals(value, _alf27) == false))
                {
                    OnPropertyChanging("Alf27");
                    _alf27 = value;
                    OnPropertyChanged("Alf27");
                }
            }
        }

        /// <summary>
        /// Column CO5L_ALF28. Serialized as a data member like every other slot.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(40)]
        public string Alf28
        {
            get
            {
                return _alf28;
            }
            internal set
            {
                if ((Object.Equals(value, _alf28) == false))
                {
                    OnPropertyChanging("Alf28");
                    _alf28 = value;
                    OnPropertyChanged("Alf28");
                }
            }
        }

        /// <summary>
        /// Column CO5L_ALF29. A setter call from the indexer is followed by a second event pair
        /// carrying the configuration name.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(40)]
        public string Alf29
        {
            get
            {
                return _alf29;
            }
            internal set
            {
                if ((Object.Equals(value, _alf29) == false))
                {
                    OnPropertyChanging("Alf29");
                    _alf29 = value;
                    OnPropertyChanged("Alf29");
                }
            }
        }

        /// <summary>
        /// Column CO5L_ALF3. Length is counted in UTF-16 code units by string.Length in
        /// ValidateType.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(40)]
        public string Alf3
        {
            get
            {
                return _alf3;
            }
            internal set
            {
                if ((Object.Equals(value, _alf3) == false))
                {
                    OnPropertyChanging("Alf3");
                    _alf3 = value;
                    OnPropertyChanged("Alf3");
                }
            }
        }

        /// <summary>
        /// Column CO5L_ALF30, the last of the thirty text slots.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(40)]
        public string Alf30
        {
            get
            {
                return _alf30;
            }
            internal set
            {
                if ((Object.Equals(value, _alf30) == false))
                {
                    OnPropertyChanging("Alf30");
                    _alf30 = value;
                    OnPropertyChanged("Alf30");
                }
            }
        }

        /// <summary>
        /// Column CO5L_ALF4. An equal string assigned from a different instance still counts as
        /// unchanged, because comparison is by content.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(40)]
        public string Alf4
        {
            get
            {
                return _alf4;
            }
            internal set
            {
                if ((Object.Equals(value, _alf4) == false))
                {
                    OnPropertyChanging("Alf4");
                    _alf4 = value;
                    OnPropertyChanged("Alf4");
                }
            }
        }

        /// <summary>
        /// Column CO5L_ALF5. A mandatory descriptor rejects both null and "" for this slot.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(40)]
        public string Alf5
        {
            get
            {
                return _alf5;
            }
            internal set
            {
                if ((Object.Equals(value, _alf5) == false))
                {
                    OnPropertyChanging("Alf5");
                    _alf5 = value;
                    OnPropertyChanged("Alf5");
                }
            }
        }

        /// <summary>
        /// Column CO5L_ALF6. Has a range check only when its free-extension descriptor sets
        /// IsRangeValue.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(40)]
        public string Alf6
        {
            get
            {
                return _alf6;
            }
            internal set
            {
                if ((Object.Equals(value, _alf6) == false))
                {
                    OnPropertyChanging("Alf6");
                    _alf6 = value;
                    OnPropertyChanged("Alf6");
                }
            }
        }

        /// <summary>
        /// Column CO5L_ALF7. The getter returns the raw field, while the indexer getter converts
        /// it.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(40)]
        public string Alf7
        {
            get
            {
                return _alf7;
            }
            internal set
            {
                if ((Object.Equals(value, _alf7) == false))
                {
                    OnPropertyChanging("Alf7");
                    _alf7 = value;
                    OnPropertyChanged("Alf7");
                }
            }
        }

        /// <summary>
        /// Column CO5L_ALF8. The event names equal Informations.Alf8.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(40)]
        public string Alf8
        {
            get
            {
                return _alf8;
            }
            internal set
            {
                if ((Object.Equals(value, _alf8) == false))
                {
                    OnPropertyChanging("Alf8");
                    _alf8 = value;
                    OnPropertyChanged("Alf8");
                }
            }
        }

        /// <summary>
        /// Column CO5L_ALF9. When its descriptor is a string type, a text longer than MaxLength
        /// adds InvalidMaxTextLength with the description and the limit as arguments.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(40)]
        public string Alf9
        {
            get
            {
                return _alf9;
            }
            internal set
            {
                if ((Object.Equals(value, _alf9) == false))
                {
                    OnPropertyChanging("Alf9");
                    _alf9 = value;
                    OnPropertyChanged("Alf9");
                }
            }
        }

        /// <summary>
        /// Column CO5L_DATA1. Unlike the text and number slots it carries no validation attribute.
        /// DateTime equality compares ticks only, so the same instant with another Kind raises
        /// nothing.
        /// </summary>
        [DataMember()]
        public System.Nullable<DateTime> Data1
        {
            get
            {
                return _data1;
            }
            internal set
            {
                if ((Object.Equals(value, _data1) == false))
                {
                    OnPropertyChanging("Data1");
                    _data1 = value;
                    OnPropertyChanged("Data1");
                }
            }
        }

        /// <summary>
        /// Column CO5L_DATA10. Null is the initial value, and assigning null to an empty slot
        /// raises no events.
        /// </summary>
        [DataMember()]
        public System.Nullable<DateTime> Data10
        {
            get
            {
                return _data10;
            }
            internal set
            {
                if ((Object.Equals(value, _data10) == false))
                {
                    OnPropertyChanging("Data10");
                    _data10 = value;
                    OnPropertyChanged("Data10");
                }
            }
        }

        /// <summary>
        /// Column CO5L_DATA11. ValidateType lets date and date-time descriptors through unchecked.
        /// </summary>
        [DataMember()]
        public System.Nullable<DateTime> Data11
        {
            get
            {
                return _data11;
            }
            internal set
            {
                if ((Object.Equals(value, _data11) == false))
                {
                    OnPropertyChanging("Data11");
                    _data11 = value;
                    OnPropertyChanged("Data11");
                }
            }
        }

        /// <summary>
        /// Column CO5L_DATA12. A string written through the indexer is parsed as a DateTime with
        /// the current culture, so "03/04" reads as March 4 under en-US and April 3 under it-IT.
        /// </summary>
        [DataMember()]
        public System.Nullable<DateTime> Data12
        {
            get
            {
                return _data12;
            }
            internal set
            {
                if ((Object.Equals(value, _data12) == false))
                {
                    OnPropertyChanging("Data12");
                    _data12 = value;
                    OnPropertyChanged("Data12");
                }
            }
        }

        /// <summary>
        /// Column CO5L_DATA13. With a range-value descriptor, the value is matched by its
        /// current-culture ToString text.
        /// </summary>
        [DataMember()]
        public System.Nullable<DateTime> Data13
        {
            get
            {
                return _data13;
            }
            internal set
            {
                if ((Object.Equals(value, _data13) == false))
                {
                    OnPropertyChanging("Data13");
                    _data13 = value;
                    OnPropertyChanged("Data13");
                }
            }
        }

        /// <summary>
        /// Column CO5L_DATA14. The internal setter is reached from outside the assembly only by
        /// reflection, as the indexer does.
        /// </summary>
        [DataMember()]
        public System.Nullable<DateTime> Data14
        {
            get
            {
                return _data14;
            }
            internal set
            {
                if ((Object.Equals(value, _data14) == false))
                {
                    OnPropertyChanging("Data14");
                    _data14 = value;
                    OnPropertyChanged("Data14");
                }
            }
        }

        /// <summary>
        /// Column CO5L_DATA15. Mandatory descriptors reject a null date but accept any non-null
        /// one.
        /// </summary>
        [DataMember()]
        public System.Nullable<DateTime> Data15
        {
            get
            {
                return _data15;
            }
            internal set
            {
                if ((Object.Equals(value, _data15) == false))
                {
                    OnPropertyChanging("Data15");
                    _data15 = value;
                    OnPropertyChanged("Data15");
                }
            }
        }

        /// <summary>
        /// Column CO5L_DATA16. Events name the slot "Data16".
        /// </summary>
        [DataMember()]
        public System.Nullable<DateTime> Data16
        {
            get
            {
                return _data16;
            }
            internal set
            {
                if ((Object.Equals(value, _data16) == false))
                {
                    OnPropertyChanging("Data16");
                    _data16 = value;
                    OnPropertyChanged("Data16");
                }
            }
        }

        /// <summary>
        /// Column CO5L_DATA17. Writing the same date again raises nothing.
        /// </summary>
        [DataMember()]
        public System.Nullable<DateTime> Data17
        {
            get
            {
                return _data17;
            }
            internal set
            {
                if ((Object.Equals(value, _data17) == false))
                {
                    OnPropertyChanging("Data17");
                    _data17 = value;
                    OnPropertyChanged("Data17");
                }
            }
        }

        /// <summary>
        /// Column CO5L_DATA18. Time of day is stored as given; nothing here truncates it to a date.
        /// </summary>
        [DataMember()]
        public System.Nullable<DateTime> Data18
        {
            get
            {
                return _data18;
            }
            internal set
            {
                if ((Object.Equals(value, _data18) == false))
                {
                    OnPropertyChanging("Data18");
                    _data18 = value;
                    OnPropertyChanged("Data18");
                }
            }
        }

        /// <summary>
        /// Column CO5L_DATA19. Reading through the indexer converts the value to the descriptor's
        /// type when that type is not DateTime.
        /// </summary>
        [DataMember()]
        public System.Nullable<DateTime> Data19
        {
            get
            {
                return _data19;
            }
            internal set
            {
                if ((Object.Equals(value, _data19) == false))
                {
                    OnPropertyChanging("Data19");
                    _data19 = value;
                    OnPropertyChanged("Data19");
                }
            }
        }

        /// <summary>
        /// Column CO5L_DATA2, placed after Data19 by the string-sorted layout.
        /// </summary>
        [DataMember()]
        public System.Nullable<DateTime> Data2
        {
            get
            {
                return _data2;
            }
            internal set
            {
                if ((Object.Equals(value, _data2) == false))
                {
                    OnPropertyChanging("Data2");
                    _data2 = value;
                    OnPropertyChanged("Data2");
                }
            }
        }

        /// <summary>
        /// Column CO5L_DATA20. Same change-notification rules as the other Data slots.
        /// </summary>
        [DataMember()]
        public System.Nullable<DateTime> Data20
        {
            get
            {
                return _data20;
            }
            internal set
            {
                if ((Object.Equals(value, _data20) == false))
                {
                    OnPropertyChanging("Data20");
                    _data20 = value;
                    OnPropertyChanged("Data20");
                }
            }
        }

        /// <summary>
        /// Column CO5L_DATA21. A null read through the indexer is returned as null without
        /// conversion.
        /// </summary>
        [DataMember()]
        public System.Nullable<DateTime> Data21
        {
            get
            {
                return _data21;
            }
            internal set
            {
                if ((Object.Equals(value, _data21) == false))
                {
                    OnPropertyChanging("Data21");
                    _data21 = value;
                    OnPropertyChanged("Data21");
                }
            }
        }

        /// <summary>
        /// Column CO5L_DATA22. Handlers of the changing event still see the previous date.
        /// </summary>
        [DataMember()]
        public System.Nullable<DateTime> Data22
        {
            get
            {
                return _data22;
            }
            internal set
            {
                if ((Object.Equals(value, _data22) == false))
                {
                    OnPropertyChanging("Data22");
                    _data22 = value;
                    OnPropertyChanged("Data22");
                }
            }
        }

        /// <summary>
        /// Column CO5L_DATA23. Reached by configuration name only through a descriptor mapped to
        /// this column.
        /// </summary>
        [DataMember()]
        public System.Nullable<DateTime> Data23
        {
            get
            {
                return _data23;
            }
            internal set
            {
                if ((Object.Equals(value, _data23) == false))
                {
                    OnPropertyChanging("Data23");
                    _data23 = value;
                    OnPropertyChanged("Data23");
                }
            }
        }

        /// <summary>
        /// Column CO5L_DATA24. Serialized as a data member.
        /// </summary>
        [DataMember()]
        public System.Nullable<DateTime> Data24
        {
            get
            {
                return _data24;
            }
            internal set
            {
                if ((Object.Equals(value, _data24) == false))
                {
                    OnPropertyChanging("Data24");
                    _data24 = value;
                    OnPropertyChanged("Data24");
                }
            }
        }

        /// <summary>
        /// Column CO5L_DATA25. DateTime.MinValue is a valid non-null value here, distinct from
        /// null.
        /// </summary>
        [DataMember()]
        public System.Nullable<DateTime> Data25
        {
            get
            {
                return _data25;
            }
            internal set
            {
                if ((Object.Equals(value, _data25) == false))
                {
                    OnPropertyChanging("Data25");
                    _data25 = value;
                    OnPropertyChanged("Data25");
                }
            }
        }

        /// <summary>
        /// Column CO5L_DATA26. A write through the indexer raises two event pairs, one under this
        /// name and one under the configuration name.
        /// </summary>
        [DataMember()]
        public System.Nullable<DateTime> Data26
        {
            get
            {
                return _data26;
            }
            internal set
            {
                if ((Object.Equals(value, _data26) == false))
                {
                    OnPropertyChanging("Data26");
                    _data26 = value;
                    OnPropertyChanged("Data26");
                }
            }
        }

        /// <summary>
        /// Column CO5L_DATA27. No length or scale check applies to this slot.
        /// </summary>
        [DataMember()]
        public System.Nullable<DateTime> Data27
        {
            get
            {
                return _data27;
            }
            internal set
            {
                if ((Object.Equals(value, _data27) == false))
                {
                    OnPropertyChanging("Data27");
                    _data27 = value;
                    OnPropertyChanged("Data27");
                }
            }
        }

        /// <summary>
        /// Column CO5L_DATA28. Equal dates from different sources count as unchanged.
        /// </summary>
        [DataMember()]
        public System.Nullable<DateTime> Data28
        {
            get
            {
                return _data28;
            }
            internal set
            {
                if ((Object.Equals(value, _data28) == false))
                {
                    OnPropertyChanging("Data28");
                    _data28 = value;
                    OnPropertyChanged("Data28");
                }
            }
        }

        /// <summary>
        /// Column CO5L_DATA29. Its event names equal Informations.Data29.
        /// </summary>
        [DataMember()]
        public System.Nullable<DateTime> Data29
        {
            get
            {
                return _data29;
            }
            internal set
            {
                if ((Object.Equals(value, _data29) == false))
                {
                    OnPropertyChanging("Data29");
                    _data29 = value;
                    OnPropertyChanged("Data29");
                }
            }
        }

        /// <summary>
        /// Column CO5L_DATA3. A value that cannot convert to DateTime through the indexer throws
        /// before the setter runs.
        /// </summary>
        [DataMember()]
        public System.Nullable<DateTime> Data3
        {
            get
            {
                return _data3;
            }
            internal set
            {
                if ((Object.Equals(value, _data3) == false))
                {
                    OnPropertyChanging("Data3");
                    _data3 = value;
                    OnPropertyChanged("Data3");
                }
            }
        }

        /// <summary>
        /// Column CO5L_DATA30, the last of the thirty date slots.
        /// </summary>
        [DataMember()]
        public System.Nullable<DateTime> Data30
        {
            get
            {
                return _data30;
            }
            internal set
            {
                if ((Object.Equals(value, _data30) == false))
                {
                    OnPropertyChanging("Data30");
                    _data30 = value;
                    OnPropertyChanged("Data30");
                }
            }
        }

        /// <summary>
        /// Column CO5L_DATA4. A mandatory check is the only one that can fail for this slot in
        /// ValidateType's path.
        /// </summary>
        [DataMember()]
        public System.Nullable<DateTime> Data4
        {
            get
            {
                return _data4;
            }
            internal set
            {
                if ((Object.Equals(value, _data4) == false))
                {
                    OnPropertyChanging("Data4");
                    _data4 = value;
                    OnPropertyChanged("Data4");
                }
            }
        }

        /// <summary>
        /// Column CO5L_DATA5. Null clears the slot.
        /// </summary>
        [DataMember()]
        public System.Nullable<DateTime> Data5
        {
            get
            {
                return _data5;
            }
            internal set
            {
                if ((Object.Equals(value, _data5) == false))
                {
                    OnPropertyChanging("Data5");
                    _data5 = value;
                    OnPropertyChanged("Data5");
                }
            }
        }

        /// <summary>
        /// Column CO5L_DATA6. The getter returns the stored nullable value as is.
        /// </summary>
        [DataMember()]
        public System.Nullable<DateTime> Data6
        {
            get
            {
                return _data6;
            }
            internal set
            {
                if ((Object.Equals(value, _data6) == false))
                {
                    OnPropertyChanging("Data6");
                    _data6 = value;
                    OnPropertyChanged("Data6");
                }
            }
        }

        /// <summary>
        /// Column CO5L_DATA7. An out-of-range error is possible only when its descriptor is a range
        /// value.
        /// </summary>
        [DataMember()]
        public System.Nullable<DateTime> Data7
        {
            get
            {
                return _data7;
            }
            internal set
            {
                if ((Object.Equals(value, _data7) == false))
                {
                    OnPropertyChanging("Data7");
                    _data7 = value;
                    OnPropertyChanged("Data7");
                }
            }
        }

        /// <summary>
        /// Column CO5L_DATA8. Same ticks-only equality as the other Data slots.
        /// </summary>
        [DataMember()]
        public System.Nullable<DateTime> Data8
        {
            get
            {
                return _data8;
            }
            internal set
            {
                if ((Object.Equals(value, _data8) == false))
                {
                    OnPropertyChanging("Data8");
                    _data8 = value;
                    OnPropertyChanged("Data8");
                }
            }
        }

        /// <summary>
        /// Column CO5L_DATA9. Ends the date slots in sort order.
        /// </summary>
        [DataMember()]
        public System.Nullable<DateTime> Data9
        {
            get
            {
                return _data9;
            }
            internal set
            {
                if ((Object.Equals(value, _data9) == false))
                {
                    OnPropertyChanging("Data9");
                    _data9 = value;
                    OnPropertyChanged("Data9");
                }
            }
        }

        /// <summary>
        /// Column CO5L_NOTE1, capped at 4000 characters by its attribute. Comparison is ordinal, so
        /// a change in case alone raises events.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(4000)]
        public string Note1
        {
            get
            {
                return _note1;
            }
            internal set
            {
                if ((Object.Equals(value, _note1) == false))
                {
                    OnPropertyChanging("Note1");
                    _note1 = value;
                    OnPropertyChanged("Note1");
                }
            }
        }

        /// <summary>
        /// Column CO5L_NOTE10. Null and "" differ for the setter but both fail a mandatory check.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(4000)]
        public string Note10
        {
            get
            {
                return _note10;
            }
            internal set
            {
                if ((Object.Equals(value, _note10) == false))
                {
                    OnPropertyChanging("Note10");
                    _note10 = value;
                    OnPropertyChanged("Note10");
                }
            }
        }

        /// <summary>
        /// Column CO5L_NOTE2. ValidateType applies the descriptor's MaxLength, which may be below
        /// 4000.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(4000)]
        public string Note2
        {
            get
            {
                return _note2;
            }
            internal set
            {
                if ((Object.Equals(value, _note2) == false))
                {
                    OnPropertyChanging("Note2");
                    _note2 = value;
                    OnPropertyChanged("Note2");
                }
            }
        }

        /// <summary>
        /// Column CO5L_NOTE3. The setter itself accepts text of any length; the cap acts only
        /// during validation.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(4000)]
        public string Note3
        {
            get
            {
                return _note3;
            }
            internal set
            {
                if ((Object.Equals(value, _note3) == false))
                {
                    OnPropertyChanging("Note3");
                    _note3 = value;
                    OnPropertyChanged("Note3");
                }
            }
        }

        /// <summary>
        /// Column CO5L_NOTE4. Events name the slot "Note4".
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(4000)]
        public string Note4
        {
            get
            {
                return _note4;
            }
            internal set
            {
                if ((Object.Equals(value, _note4) == false))
                {
                    OnPropertyChanging("Note4");
                    _note4 = value;
                    OnPropertyChanged("Note4");
                }
            }
        }

        /// <summary>
        /// Column CO5L_NOTE5. Writing identical text raises nothing.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(4000)]
        public string Note5
        {
            get
            {
                return _note5;
            }
            internal set
            {
                if ((Object.Equals(value, _note5) == false))
                {
                    OnPropertyChanging("Note5");
                    _note5 = value;
                    OnPropertyChanged("Note5");
                }
            }
        }

        /// <summary>
        /// Column CO5L_NOTE6. Reached by configuration name only through a descriptor mapped to
        /// this column.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(4000)]
        public string Note6
        {
            get
            {
                return _note6;
            }
            internal set
            {
                if ((Object.Equals(value, _note6) == false))
                {
                    OnPropertyChanging("Note6");
                    _note6 = value;
                    OnPropertyChanged("Note6");
                }
            }
        }

        /// <summary>
        /// Column CO5L_NOTE7. Handlers of the changing event still read the previous text.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(4000)]
        public string Note7
        {
            get
            {
                return _note7;
            }
            internal set
            {
                if ((Object.Equals(value, _note7) == false))
                {
                    OnPropertyChanging("Note7");
                    _note7 = value;
                    OnPropertyChanged("Note7");
                }
            }
        }

        /// <summary>
        /// Column CO5L_NOTE8. A range-value descriptor matches the whole text exactly.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(4000)]
        public string Note8
        {
            get
            {
                return _note8;
            }
            internal set
            {
                if ((Object.Equals(value, _note8) == false))
                {
                    OnPropertyChanging("Note8");
                    _note8 = value;
                    OnPropertyChanged("Note8");
                }
            }
        }

        /// <summary>
        /// Column CO5L_NOTE9, the last of the ten long-text slots.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(4000)]
        public string Note9
        {
            get
            {
                return _note9;
            }
            internal set
            {
                if ((Object.Equals(value, _note9) == false))
                {
                    OnPropertyChanging("Note9");
                    _note9 = value;
                    OnPropertyChanged("Note9");
                }
            }
        }

        /// <summary>
        /// Column CO5L_NUM11. Same decimal equality as Num1: a different scale alone does not count
        /// as a change.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(17, 6)]
        public System.Nullable<decimal> Num11
        {
            get
            {
                return _num11;
            }
            internal set
            {
                if ((Object.Equals(value, _num11) == false))
                {
                    OnPropertyChanging("Num11");
                    _num11 = value;
                    OnPropertyChanged("Num11");
                }
            }
        }

        /// <summary>
        /// Column CO5L_NUM12. A value with more decimals than the descriptor's Scale adds
        /// InvalidFormedNumber.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(17, 6)]
        public System.Nullable<decimal> Num12
        {
            get
            {
                return _num12;
            }
            internal set
            {
                if ((Object.Equals(value, _num12) == false))
                {
                    OnPropertyChanging("Num12");
                    _num12 = value;
                    OnPropertyChanged("Num12");
                }
            }
        }

        /// <summary>
        /// Column CO5L_NUM13. Null clears the slot and skips range and type checks.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(17, 6)]
        public System.Nullable<decimal> Num13
        {
            get
            {
                return _num13;
            }
            internal set
            {
                if ((Object.Equals(value, _num13) == false))
                {
                    OnPropertyChanging("Num13");
                    _num13 = value;
                    OnPropertyChanged("Num13");
                }
            }
        }

        /// <summary>
        /// Column CO5L_NUM14. A string written through the indexer is parsed as decimal with the
        /// current culture.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(17, 6)]
        public System.Nullable<decimal> Num14
        {
            get
            {
                return _num14;
            }
            internal set
            {
                if ((Object.Equals(value, _num14) == false))
                {
                    OnPropertyChanging("Num14");
                    _num14 = value;
                    OnPropertyChanged("Num14");
                }
            }
        }

        /// <summary>
        /// Column CO5L_NUM15. Its event names equal Informations.Num15.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(17, 6)]
        public System.Nullable<decimal> Num15
        {
            get
            {
                return _num15;
            }
            internal set
            {
                if ((Object.Equals(value, _num15) == false))
                {
                    OnPropertyChanging("Num15");
                    _num15 = value;
                    OnPropertyChanged("Num15");
                }
            }
        }

        /// <summary>
        /// Column CO5L_NUM16. Trailing zeros do not count as decimal places in GetDecimalPlaces, so
        /// 2.50 has one.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(17, 6)]
        public System.Nullable<decimal> Num16
        {
            get
            {
                return _num16;
            }
            internal set
            {
                if ((Object.Equals(value, _num16) == false))
                {
                    OnPropertyChanging("Num16");
                    _num16 = value;
                    OnPropertyChanged("Num16");
                }
            }
        }

        /// <summary>
        /// Column CO5L_NUM17. ValidateType's length check subtracts one separator, so 12345.6
        /// counts as 6 characters.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(17, 6)]
        public System.Nullable<decimal> Num17
        {
            get
            {
                return _num17;
            }
            internal set
            {
                if ((Object.Equals(value, _num17) == false))
                {
                    OnPropertyChanging("Num17");
                    _num17 = value;
                    OnPropertyChanged("Num17");
                }
            }
        }

        /// <summary>
        /// Column CO5L_NUM18. Reached from outside the assembly only through the indexer's
        /// reflection call.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(17, 6)]
        public System.Nullable<decimal> Num18
        {
            get
            {
                return _num18;
            }
            internal set
            {
                if ((Object.Equals(value, _num18) == false))
                {
                    OnPropertyChanging("Num18");
                    _num18 = value;
                    OnPropertyChanged("Num18");
                }
            }
        }

        /// <summary>
        /// Column CO5L_NUM19. Writing an equal value again raises nothing.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(17, 6)]
        public System.Nullable<decimal> Num19
        {
            get
            {
                return _num19;
            }
            internal set
            {
                if ((Object.Equals(value, _num19) == false))
                {
                    OnPropertyChanging("Num19");
                    _num19 = value;
                    OnPropertyChanged("Num19");
                }
            }
        }

        /// <summary>
        /// Column CO5L_NUM20. A negative value's minus sign counts toward the length check.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(17, 6)]
        public System.Nullable<decimal> Num20
        {
            get
            {
                return _num20;
            }
            internal set
            {
                if ((Object.Equals(value, _num20) == false))
                {
                    OnPropertyChanging("Num20");
                    _num20 = value;
                    OnPropertyChanged("Num20");
                }
            }
        }

        /// <summary>
        /// Column CO5L_NUM21. Reading through the indexer may return another numeric type if its
        /// descriptor says so.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(17, 6)]
        public System.Nullable<decimal> Num21
        {
            get
            {
                return _num21;
            }
            internal set
            {
                if ((Object.Equals(value, _num21) == false))
                {
                    OnPropertyChanging("Num21");
                    _num21 = value;
                    OnPropertyChanged("Num21");
                }
            }
        }

        /// <summary>
        /// Column CO5L_NUM22. A range lookup compares its "N6" text, so 5 is looked up as
        /// "5.000000" under en-US.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(17, 6)]
        public System.Nullable<decimal> Num22
        {
            get
            {
                return _num22;
            }
            internal set
            {
                if ((Object.Equals(value, _num22) == false))
                {
                    OnPropertyChanging("Num22");
                    _num22 = value;
                    OnPropertyChanged("Num22");
                }
            }
        }

        /// <summary>
        /// Column CO5L_NUM23. Handlers of the changing event see the previous amount.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(17, 6)]
        public System.Nullable<decimal> Num23
        {
            get
            {
                return _num23;
            }
            internal set
            {
                if ((Object.Equals(value, _num23) == false))
                {
                    OnPropertyChanging("Num23");
                    _num23 = value;
                    OnPropertyChanged("Num23");
                }
            }
        }

        /// <summary>
        /// Column CO5L_NUM24. Serialized as a data member.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(17, 6)]
        public System.Nullable<decimal> Num24
        {
            get
            {
                return _num24;
            }
            internal set
            {
                if ((Object.Equals(value, _num24) == false))
                {
                    OnPropertyChanging("Num24");
                    _num24 = value;
                    OnPropertyChanged("Num24");
                }
            }
        }

        /// <summary>
        /// Column CO5L_NUM25. Zero is a non-null value and passes a mandatory check.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(17, 6)]
        public System.Nullable<decimal> Num25
        {
            get
            {
                return _num25;
            }
            internal set
            {
                if ((Object.Equals(value, _num25) == false))
                {
                    OnPropertyChanging("Num25");
                    _num25 = value;
                    OnPropertyChanged("Num25");
                }
            }
        }

        /// <summary>
        /// Column CO5L_NUM26. A write through the indexer raises a second event pair under the
        /// configuration name.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(17, 6)]
        public System.Nullable<decimal> Num26
        {
            get
            {
                return _num26;
            }
            internal set
            {
                if ((Object.Equals(value, _num26) == false))
                {
                    OnPropertyChanging("Num26");
                    _num26 = value;
                    OnPropertyChanged("Num26");
                }
            }
        }

        /// <summary>
        /// Column CO5L_NUM27. A conversion failure through the indexer leaves the slot unchanged.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(17, 6)]
        public System.Nullable<decimal> Num27
        {
            get
            {
                return _num27;
            }
            internal set
            {
                if ((Object.Equals(value, _num27) == false))
                {
                    OnPropertyChanging("Num27");
                    _num27 = value;
                    OnPropertyChanged("Num27");
                }
            }
        }

        /// <summary>
        /// Column CO5L_NUM28. A null Scale on its descriptor skips only the decimal-places check.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(17, 6)]
        public System.Nullable<decimal> Num28
        {
            get
            {
                return _num28;
            }
            internal set
            {
                if ((Object.Equals(value, _num28) == false))
                {
                    OnPropertyChanging("Num28");
                    _num28 = value;
                    OnPropertyChanged("Num28");
                }
            }
        }

        /// <summary>
        /// Column CO5L_NUM29. Placed after Num28 by the string-sorted layout.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(17, 6)]
        public System.Nullable<decimal> Num29
        {
            get
            {
                return _num29;
            }
            internal set
            {
                if ((Object.Equals(value, _num29) == false))
                {
                    OnPropertyChanging("Num29");
                    _num29 = value;
                    OnPropertyChanged("Num29");
                }
            }
        }

        /// <summary>
        /// Column CO5L_NUM30, the last of the thirty decimal slots.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(17, 6)]
        public System.Nullable<decimal> Num30
        {
            get
            {
                return _num30;
            }
            internal set
            {
                if ((Object.Equals(value, _num30) == false))
                {
                    OnPropertyChanging("Num30");
                    _num30 = value;
                    OnPropertyChanged("Num30");
                }
            }
        }

        /// <summary>
        /// Casts the base key to the typed key. Both CreateKey overloads below build
        /// AttributiEstesiValoriCOKey.
        /// </summary>
        public AttributiEstesiValoriCOKey CurrentKey
        {
            get
            {
                return ((AttributiEstesiValoriCOKey)(((IEntityWithKey)(this)).CurrentKey));
            }
        }

        /// <summary>
        /// Mandatory navigation to the subtype entity. Assigning it also rewrites IdstipoCo5h,
        /// inside the SottoTipo event pair.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.ExternalRelationAttribute()]
        [SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
        public AttributiEstesiSottotipiCO SottoTipo
        {
            get
            {
                return _sottoTipo;
            }
            set
            {
                if ((Object.Equals(value, _sottoTipo) == false))
                {
                    OnPropertyChanging("SottoTipo");
                    _sottoTipo = value;
					if(value != null)
                    {
						// Reads Idstipo by name and unboxes it as int. The unboxing throws
						// InvalidCastException if the boxed value is any other type, such as short
						// or long.
						IdstipoCo5h =   ((int)(SottoTipo.GetPropertyValue("Idstipo")));
					}
					else
					{
						// Clearing the navigation resets the id to 0, raising IdstipoCo5h events
						// if it was non-zero.
						IdstipoCo5h =   0;
					}
                    // Raised after the id update, so handlers see SottoTipo and IdstipoCo5h
                    // already consistent.
                    OnPropertyChanged("SottoTipo");
                }
            }
        }

        /// <summary>
        /// Mandatory navigation to the attribute type. Its id drives RootDescriptor, so this must
        /// be set before name-based access starts.
        /// </summary>
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.ExternalRelationAttribute()]
        [SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
        public AttributiEstesiTipiCO Tipo
        {
            get
            {
                return _tipo;
            }
            set
            {
                if ((Object.Equals(value, _tipo) == false))
                {
                    OnPropertyChanging("Tipo");
                    _tipo = value;
					if(value != null)
                    {
						// Unboxes Idtipo as short. Any other boxed type throws
						// InvalidCastException.
						IdtipoCo5a =   ((short)(Tipo.GetPropertyValue("Idtipo")));
					}
					else
					{
						// Clearing resets IdtipoCo5a to 0. An already cached RootDescriptor keeps
						// its earlier configuration.
						IdtipoCo5a =   0;
					}
                    OnPropertyChanged("Tipo");
                }
            }
        }

        /// <summary>
        /// Hands the key and the navigation name "SottoTipo" to the base LoadExternal.
        /// </summary>
        public void SetExternal_SottoTipo_FromKey(AttributiEstesiSottotipiCO.AttributiEstesiSottotipiCOKey externalKey)
        {
            this.LoadExternal("SottoTipo", externalKey);
        }

        /// <summary>
        /// Hands the key and the navigation name "Tipo" to the base LoadExternal.
        /// </summary>
        public void SetExternal_Tipo_FromKey(AttributiEstesiTipiCO.AttributiEstesiTipiCOKey externalKey)
        {
            this.LoadExternal("Tipo", externalKey);
        }

        /// <summary>
        /// Checks run in order: base equality, then Co5lGuid, then the base check on added items,
        /// then an optional ExtendEquals when the instance implements ICanExtendEntityEquals.
        /// </summary>
        public override bool Equals(object obj)
        {
            if ((base.Equals(obj) == false))
            {
                return false;
            }
            // The cast runs only after base.Equals has returned true.
            AttributiEstesiValoriCO casted = ((AttributiEstesiValoriCO)(obj));
            if ((Object.Equals(Co5lGuid, casted.Co5lGuid) == false))
            {
                return false;
            }
            if ((base.CustomEqualityEvaluationForAddedItems(casted) == false))
            {
                return false;
            }
            SolraDex.AlyCE.DomainModel.ICanExtendEntityEquals<AttributiEstesiValoriCO> extendableThis = (this as SolraDex.AlyCE.DomainModel.ICanExtendEntityEquals<AttributiEstesiValoriCO>);
            if ((extendableThis == null))
            {
                return true;
            }
            return extendableThis.ExtendEquals(casted);
        }
        
        public override int GetHashCode()
        {
            // Starts from the Guid hash, matching the Co5lGuid comparison in Equals.
            int result = Co5lGuid.GetHashCode();
            SolraDex.AlyCE.DomainModel.ICanExtendEntityEquals<AttributiEstesiValoriCO> extendableThis = (this as SolraDex.AlyCE.DomainModel.ICanExtendEntityEquals<AttributiEstesiValoriCO>);
            if ((extendableThis == null))
            {
                return result;
            }
            else
            {
                // XOR mixes in the extension's hash only when Equals also consults the extension.
                return (result ^ extendableThis.ExtendGetHashCode());
            }
        }

        /// <summary>
        /// A null left side equals only a null right side. Otherwise the comparison goes to Equals.
        /// </summary>
        public static bool operator ==(AttributiEstesiValoriCO obj, AttributiEstesiValoriCO other)
        {
            if ((object)obj == null)
            {
                return ((object)other == null);
            }
            return obj.Equals(other);
        }
        /// <summary>
        /// Defined as the negation of ==, so the two operators always agree.
        /// </summary>
        public static bool operator !=(AttributiEstesiValoriCO obj, AttributiEstesiValoriCO other)
        {
            return (obj == other) == false;
        }

        /// <summary>
        /// Returns an empty key with no owner, whose Co5lGuid uses its own field.
        /// </summary>
        public override SolraDex.AlyCE.DomainModel.IEntityKey CreateKey()
        {
            return new AttributiEstesiValoriCO.AttributiEstesiValoriCOKey();
        }
        /// <summary>
        /// Returns a key owned by the given entity, whose Co5lGuid reads from and writes through to
        /// that entity.
        /// </summary>
        public override SolraDex.AlyCE.DomainModel.IEntityKey CreateKey(SolraDex.AlyCE.DomainModel.IEntity currentEntity)
        {
            return new AttributiEstesiValoriCO.AttributiEstesiValoriCOKey(((AttributiEstesiValoriCO)(currentEntity)));
        }
    }
}
