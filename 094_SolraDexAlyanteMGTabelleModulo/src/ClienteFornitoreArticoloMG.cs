/*
 * Holds one record that pairs an article with a customer or supplier, as a serializable entity
 * with change notification on every property, and maps each property to a column of the
 * MG73_ARTCLIFOR table. Four properties (Artclifor, CliforCg44, DittaCg18, TipocfCg44) form the
 * composite key; they drive Equals, GetHashCode and the nested key class, whose properties read
 * and write through to the owning entity when one is attached. Assigning either navigation
 * reference copies two of its values into scalar properties, so the scalar fields follow whichever
 * ArticoloMG or ClienteFornitoreMG is attached. The two nested static classes hold column names
 * and property names as constants for code that works with this entity by name.
 */
namespace SolraDex.Alyante.MG_TabelleModulo
{
    using System;
    using System.ComponentModel.DataAnnotations;
    using System.ComponentModel.DataAnnotations.Schema;
    using System.Linq;
    using System.Linq.Expressions;
    using System.Runtime.Serialization;
    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.DomainModel.Validations;
    using System.ComponentModel;

    /// <summary>
    /// IsReference = true makes DataContractSerializer write each instance once and refer to it by
    /// id after that, so shared references and cycles survive a round trip. MetadataType points at
    /// the class that carries the validation attributes for these properties.
    /// </summary>
    [DataContract(IsReference = true)]
    [MetadataType(typeof(ClienteFornitoreArticoloMG_Validations))]
    public class ClienteFornitoreArticoloMG : BaseEntity, IEntityWithTypedKey<ClienteFornitoreArticoloMG.ClienteFornitoreArticoloMGKey>
    {

        /// <summary>
        /// Runs once, before the type is first used. It registers a provider so that TypeDescriptor
        /// lookups on this type also return the attributes declared on
        /// ClienteFornitoreArticoloMG_Validations; the MetadataType attribute alone does not make
        /// TypeDescriptor merge them.
        /// </summary>
        static ClienteFornitoreArticoloMG()
        {
            TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(ClienteFornitoreArticoloMG), typeof(ClienteFornitoreArticoloMG_Validations)), typeof(ClienteFornitoreArticoloMG));
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="ClienteFornitoreArticoloMG"/> class.
        /// </summary>
        public ClienteFornitoreArticoloMG()
        {
            // The default is 1753-01-01 00:00 with Kind Unspecified, whatever the machine's
            // offset. DataContractSerializer does not run this
            // constructor, so deserialized instances take both dates only from the serialized
            // data.
            this._dtcreaz = new DateTime(1753, 1, 1);
            this._dtultagg = new DateTime(1753, 1, 1);
        }

        #region Primitive Properties

        /// <summary>
        /// First of the four key members. It is compared in Equals, hashed in GetHashCode and
        /// mirrored by the key class, so changing it changes the entity's identity. Nothing else in
        /// this class assigns it.
        /// </summary>
        [DataMember()]
        [MaxTextLength(25)]
        [Mandatory()]
        public System.String Artclifor
        {
            get
            {
                return this._artclifor;
            }
            set
            {
                // This static object.Equals compares by value and treats two nulls as equal, so
                // assigning the value already held raises no events and leaves the field
                // untouched.
                if (!Equals(value, this._artclifor))
                {
                    // Changing is raised while the field still holds the old value and Changed
                    // after the new one is stored. Every property in this class keeps that order.
                    this.OnPropertyChanging("Artclifor");
                    this._artclifor = value;
                    this.OnPropertyChanged("Artclifor");
                }
            }
        }
        private System.String _artclifor;

        /// <summary>
        /// Key member. The ClienteFornitoreMG setter also writes it, from the reference's CliFor
        /// value, and sets it to 0 when the reference is cleared.
        /// </summary>
        [DataMember()]
        [WellFormedNumber(8, 0)]
        [Mandatory()]
        public System.Decimal CliforCg44
        {
            get
            {
                return this._cliforCg44;
            }
            set
            {
                // Decimal equality is numeric and ignores scale. For example, with 12.0m stored,
                // assigning 12.00m finds the two equal, so the stored value keeps scale 1 and no
                // event fires.
                if (!Equals(value, this._cliforCg44))
                {
                    this.OnPropertyChanging("CliforCg44");
                    this._cliforCg44 = value;
                    this.OnPropertyChanged("CliforCg44");
                }
            }
        }
        private System.Decimal _cliforCg44;

        /// <summary>
        /// Nullable decimal. Equals(null, null) is true, so setting null over null is a no-op,
        /// while null and 0 count as different values and do raise events.
        /// </summary>
        [DataMember()]
        [WellFormedNumber(3, 0)]
        public System.Nullable<System.Decimal> CodAffidabil
        {
            get
            {
                return this._codAffidabil;
            }
            set
            {
                if (!Equals(value, this._codAffidabil))
                {
                    this.OnPropertyChanging("CodAffidabil");
                    this._codAffidabil = value;
                    this.OnPropertyChanged("CodAffidabil");
                }
            }
        }
        private System.Nullable<System.Decimal> _codAffidabil;

        /// <summary>
        /// Internal with a private setter. Within this class only the ArticoloMG setter writes it,
        /// so it always holds the article's CodiceArticoloMG value, or null when no article is
        /// attached. DataMember still includes it in serialization even though it is not public.
        /// </summary>
        [DataMember()]
        [MaxTextLength(25)]
        internal System.String CodArtMg66
        {
            get
            {
                return this._codArtMg66;
            }
            private set
            {
                // Because of this check, setting the same article code again through the
                // ArticoloMG setter raises no extra change events for this property.
                if (!Equals(value, this._codArtMg66))
                {
                    this.OnPropertyChanging("CodArtMg66");
                    this._codArtMg66 = value;
                    this.OnPropertyChanged("CodArtMg66");
                }
            }
        }
        private System.String _codArtMg66;

        [DataMember()]
        [WellFormedNumber(3, 0)]
        public System.Nullable<System.Decimal> CodFlessibil
        {
            get
            {
                return this._codFlessibil;
            }
            set
            {
                if (!Equals(value, this._codFlessibil))
                {
                    this.OnPropertyChanging("CodFlessibil");
                    this._codFlessibil = value;
                    this.OnPropertyChanged("CodFlessibil");
                }
            }
        }
        private System.Nullable<System.Decimal> _codFlessibil;

        /// <summary>
        /// Decimal quantity with three decimals allowed by its attribute. As a non-nullable decimal
        /// it starts at 0 on a new instance.
        /// </summary>
        [DataMember()]
        [WellFormedNumber(14, 3)]
        [Mandatory()]
        public System.Decimal Colliulacqven
        {
            get
            {
                return this._colliulacqven;
            }
            set
            {
                if (!Equals(value, this._colliulacqven))
                {
                    this.OnPropertyChanging("Colliulacqven");
                    this._colliulacqven = value;
                    this.OnPropertyChanged("Colliulacqven");
                }
            }
        }
        private System.Decimal _colliulacqven;

        /// <summary>
        /// Free text limited to 12 characters by MaxTextLength; the setter does not enforce the
        /// limit itself, it only records the change.
        /// </summary>
        [DataMember()]
        [MaxTextLength(12)]
        public System.String ConfriferMg96
        {
            get
            {
                return this._confriferMg96;
            }
            set
            {
                if (!Equals(value, this._confriferMg96))
                {
                    this.OnPropertyChanging("ConfriferMg96");
                    this._confriferMg96 = value;
                    this.OnPropertyChanged("ConfriferMg96");
                }
            }
        }
        private System.String _confriferMg96;

        [DataMember()]
        [MaxTextLength(72)]
        public System.String Descartcf
        {
            get
            {
                return this._descartcf;
            }
            set
            {
                if (!Equals(value, this._descartcf))
                {
                    this.OnPropertyChanging("Descartcf");
                    this._descartcf = value;
                    this.OnPropertyChanged("Descartcf");
                }
            }
        }
        private System.String _descartcf;

        /// <summary>
        /// Long text with a 3500-character limit. The setter compares whole strings, so a long
        /// value replaced by an identical one raises no events.
        /// </summary>
        [DataMember()]
        [MaxTextLength(3500)]
        public System.String Descartestcf
        {
            get
            {
                return this._descartestcf;
            }
            set
            {
                if (!Equals(value, this._descartestcf))
                {
                    this.OnPropertyChanging("Descartestcf");
                    this._descartestcf = value;
                    this.OnPropertyChanged("Descartestcf");
                }
            }
        }
        private System.String _descartestcf;

        /// <summary>
        /// Key member. No navigation property here sets it, so callers must assign it directly or
        /// through the key's DittaCg18 setter.
        /// </summary>
        [DataMember()]
        [WellFormedNumber(5, 0)]
        [Mandatory()]
        public System.Decimal DittaCg18
        {
            get
            {
                return this._dittaCg18;
            }
            set
            {
                if (!Equals(value, this._dittaCg18))
                {
                    this.OnPropertyChanging("DittaCg18");
                    this._dittaCg18 = value;
                    this.OnPropertyChanged("DittaCg18");
                }
            }
        }
        private System.Decimal _dittaCg18;

        /// <summary>
        /// The constructor starts this at 1753-01-01, so a new instance is never at
        /// DateTime.MinValue.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        public System.DateTime Dtcreaz
        {
            get
            {
                return this._dtcreaz;
            }
            set
            {
                // DateTime equality compares ticks only, not Kind. Assigning the same instant with
                // a different Kind therefore keeps the old value and its Kind, and raises no
                // event.
                if (!Equals(value, this._dtcreaz))
                {
                    this.OnPropertyChanging("Dtcreaz");
                    this._dtcreaz = value;
                    this.OnPropertyChanged("Dtcreaz");
                }
            }
        }
        private System.DateTime _dtcreaz;

        /// <summary>
        /// Nullable date. Null is a separate state from any date, so clearing it after a date was
        /// set raises both events.
        /// </summary>
        [DataMember()]
        public System.Nullable<System.DateTime> Dtdismissione
        {
            get
            {
                return this._dtdismissione;
            }
            set
            {
                if (!Equals(value, this._dtdismissione))
                {
                    this.OnPropertyChanging("Dtdismissione");
                    this._dtdismissione = value;
                    this.OnPropertyChanged("Dtdismissione");
                }
            }
        }
        private System.Nullable<System.DateTime> _dtdismissione;

        [DataMember()]
        public System.Nullable<System.DateTime> Dtultacqven
        {
            get
            {
                return this._dtultacqven;
            }
            set
            {
                if (!Equals(value, this._dtultacqven))
                {
                    this.OnPropertyChanging("Dtultacqven");
                    this._dtultacqven = value;
                    this.OnPropertyChanged("Dtultacqven");
                }
            }
        }
        private System.Nullable<System.DateTime> _dtultacqven;

        /// <summary>
        /// Starts at 1753-01-01 like Dtcreaz. No code in this class refreshes it when other
        /// properties change.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        public System.DateTime Dtultagg
        {
            get
            {
                return this._dtultagg;
            }
            set
            {
                if (!Equals(value, this._dtultagg))
                {
                    this.OnPropertyChanging("Dtultagg");
                    this._dtultagg = value;
                    this.OnPropertyChanged("Dtultagg");
                }
            }
        }
        private System.DateTime _dtultagg;

        /// <summary>
        /// Nullable decimal with five decimals allowed by its attribute; null and 0 are kept
        /// distinct.
        /// </summary>
        [DataMember()]
        [WellFormedNumber(12, 5)]
        public System.Nullable<System.Decimal> Fattconv
        {
            get
            {
                return this._fattconv;
            }
            set
            {
                if (!Equals(value, this._fattconv))
                {
                    this.OnPropertyChanging("Fattconv");
                    this._fattconv = value;
                    this.OnPropertyChanged("Fattconv");
                }
            }
        }
        private System.Nullable<System.Decimal> _fattconv;

        /// <summary>
        /// A flag stored as a decimal rather than a bool. The setter accepts any decimal, and only
        /// the validation attributes restrict its range.
        /// </summary>
        [DataMember()]
        [WellFormedNumber(1, 0)]
        [Mandatory()]
        public System.Decimal FlgDescpers
        {
            get
            {
                return this._flgDescpers;
            }
            set
            {
                if (!Equals(value, this._flgDescpers))
                {
                    this.OnPropertyChanging("FlgDescpers");
                    this._flgDescpers = value;
                    this.OnPropertyChanged("FlgDescpers");
                }
            }
        }
        private System.Decimal _flgDescpers;

        [DataMember()]
        [WellFormedNumber(1, 0)]
        [Mandatory()]
        public System.Decimal FlgForpref
        {
            get
            {
                return this._flgForpref;
            }
            set
            {
                if (!Equals(value, this._flgForpref))
                {
                    this.OnPropertyChanging("FlgForpref");
                    this._flgForpref = value;
                    this.OnPropertyChanged("FlgForpref");
                }
            }
        }
        private System.Decimal _flgForpref;

        [DataMember()]
        [WellFormedNumber(1, 0)]
        [Mandatory()]
        public System.Decimal FlgLottifix
        {
            get
            {
                return this._flgLottifix;
            }
            set
            {
                if (!Equals(value, this._flgLottifix))
                {
                    this.OnPropertyChanging("FlgLottifix");
                    this._flgLottifix = value;
                    this.OnPropertyChanged("FlgLottifix");
                }
            }
        }
        private System.Decimal _flgLottifix;

        /// <summary>
        /// Whole-number decimal. Numeric equality means 3m and 3.0m are the same value to the
        /// setter.
        /// </summary>
        [DataMember()]
        [WellFormedNumber(3, 0)]
        [Mandatory()]
        public System.Decimal Ggcons
        {
            get
            {
                return this._ggcons;
            }
            set
            {
                if (!Equals(value, this._ggcons))
                {
                    this.OnPropertyChanging("Ggcons");
                    this._ggcons = value;
                    this.OnPropertyChanged("Ggcons");
                }
            }
        }
        private System.Decimal _ggcons;

        [DataMember()]
        [WellFormedNumber(12, 0)]
        public System.Nullable<System.Decimal> IdmediaCg99
        {
            get
            {
                return this._idmediaCg99;
            }
            set
            {
                if (!Equals(value, this._idmediaCg99))
                {
                    this.OnPropertyChanging("IdmediaCg99");
                    this._idmediaCg99 = value;
                    this.OnPropertyChanged("IdmediaCg99");
                }
            }
        }
        private System.Nullable<System.Decimal> _idmediaCg99;

        /// <summary>
        /// Amount with six decimals allowed by its attribute. Its value as first set keeps its
        /// scale until a numerically different value is assigned.
        /// </summary>
        [DataMember()]
        [WellFormedNumber(17, 6)]
        [Mandatory()]
        public System.Decimal Impspese
        {
            get
            {
                return this._impspese;
            }
            set
            {
                if (!Equals(value, this._impspese))
                {
                    this.OnPropertyChanging("Impspese");
                    this._impspese = value;
                    this.OnPropertyChanged("Impspese");
                }
            }
        }
        private System.Decimal _impspese;

        /// <summary>
        /// One of several two-digit indicator fields stored as decimals; this class attaches no
        /// meaning to their values.
        /// </summary>
        [DataMember()]
        [WellFormedNumber(2, 0)]
        [Mandatory()]
        public System.Decimal IndArtstam
        {
            get
            {
                return this._indArtstam;
            }
            set
            {
                if (!Equals(value, this._indArtstam))
                {
                    this.OnPropertyChanging("IndArtstam");
                    this._indArtstam = value;
                    this.OnPropertyChanged("IndArtstam");
                }
            }
        }
        private System.Decimal _indArtstam;

        [DataMember()]
        [WellFormedNumber(2, 0)]
        [Mandatory()]
        public System.Decimal IndCalcprecf
        {
            get
            {
                return this._indCalcprecf;
            }
            set
            {
                if (!Equals(value, this._indCalcprecf))
                {
                    this.OnPropertyChanging("IndCalcprecf");
                    this._indCalcprecf = value;
                    this.OnPropertyChanged("IndCalcprecf");
                }
            }
        }
        private System.Decimal _indCalcprecf;

        [DataMember()]
        [WellFormedNumber(2, 0)]
        [Mandatory()]
        public System.Decimal IndCalcqtacf
        {
            get
            {
                return this._indCalcqtacf;
            }
            set
            {
                if (!Equals(value, this._indCalcqtacf))
                {
                    this.OnPropertyChanging("IndCalcqtacf");
                    this._indCalcqtacf = value;
                    this.OnPropertyChanged("IndCalcqtacf");
                }
            }
        }
        private System.Decimal _indCalcqtacf;

        [DataMember()]
        [WellFormedNumber(2, 0)]
        [Mandatory()]
        public System.Decimal IndDisprod
        {
            get
            {
                return this._indDisprod;
            }
            set
            {
                if (!Equals(value, this._indDisprod))
                {
                    this.OnPropertyChanging("IndDisprod");
                    this._indDisprod = value;
                    this.OnPropertyChanged("IndDisprod");
                }
            }
        }
        private System.Decimal _indDisprod;

        [DataMember()]
        [WellFormedNumber(2, 0)]
        [Mandatory()]
        public System.Decimal IndGiorni
        {
            get
            {
                return this._indGiorni;
            }
            set
            {
                if (!Equals(value, this._indGiorni))
                {
                    this.OnPropertyChanging("IndGiorni");
                    this._indGiorni = value;
                    this.OnPropertyChanged("IndGiorni");
                }
            }
        }
        private System.Decimal _indGiorni;

        /// <summary>
        /// The lot values are set independently. None of the setters compares Lottomin, Lottomax
        /// and Lottomult with one another.
        /// </summary>
        [DataMember()]
        [WellFormedNumber(14, 3)]
        [Mandatory()]
        public System.Decimal Lottomax
        {
            get
            {
                return this._lottomax;
            }
            set
            {
                if (!Equals(value, this._lottomax))
                {
                    this.OnPropertyChanging("Lottomax");
                    this._lottomax = value;
                    this.OnPropertyChanged("Lottomax");
                }
            }
        }
        private System.Decimal _lottomax;

        [DataMember()]
        [WellFormedNumber(14, 3)]
        [Mandatory()]
        public System.Decimal Lottomin
        {
            get
            {
                return this._lottomin;
            }
            set
            {
                if (!Equals(value, this._lottomin))
                {
                    this.OnPropertyChanging("Lottomin");
                    this._lottomin = value;
                    this.OnPropertyChanged("Lottomin");
                }
            }
        }
        private System.Decimal _lottomin;

        [DataMember()]
        [WellFormedNumber(14, 3)]
        [Mandatory()]
        public System.Decimal Lottomult
        {
            get
            {
                return this._lottomult;
            }
            set
            {
                if (!Equals(value, this._lottomult))
                {
                    this.OnPropertyChanging("Lottomult");
                    this._lottomult = value;
                    this.OnPropertyChanged("Lottomult");
                }
            }
        }
        private System.Decimal _lottomult;

        [DataMember()]
        [MaxTextLength(240)]
        public System.String Noteartcf
        {
            get
            {
                return this._noteartcf;
            }
            set
            {
                if (!Equals(value, this._noteartcf))
                {
                    this.OnPropertyChanging("Noteartcf");
                    this._noteartcf = value;
                    this.OnPropertyChanged("Noteartcf");
                }
            }
        }
        private System.String _noteartcf;

        /// <summary>
        /// Internal with a private setter, like CodArtMg66. Only the ArticoloMG setter writes it
        /// here, copying the article's OpzioneMg5e or null.
        /// </summary>
        [DataMember()]
        [MaxTextLength(20)]
        internal System.String OpzioneMg5e
        {
            get
            {
                return this._opzioneMg5e;
            }
            private set
            {
                if (!Equals(value, this._opzioneMg5e))
                {
                    this.OnPropertyChanging("OpzioneMg5e");
                    this._opzioneMg5e = value;
                    this.OnPropertyChanged("OpzioneMg5e");
                }
            }
        }
        private System.String _opzioneMg5e;

        /// <summary>
        /// Nullable percentage with two decimals allowed by its attribute; null means no value, not
        /// zero.
        /// </summary>
        [DataMember()]
        [WellFormedNumber(5, 2)]
        public System.Nullable<System.Decimal> Percripart
        {
            get
            {
                return this._percripart;
            }
            set
            {
                if (!Equals(value, this._percripart))
                {
                    this.OnPropertyChanging("Percripart");
                    this._percripart = value;
                    this.OnPropertyChanged("Percripart");
                }
            }
        }
        private System.Nullable<System.Decimal> _percripart;

        [DataMember()]
        [WellFormedNumber(7, 3)]
        public System.Nullable<System.Decimal> Percscarti
        {
            get
            {
                return this._percscarti;
            }
            set
            {
                if (!Equals(value, this._percscarti))
                {
                    this.OnPropertyChanging("Percscarti");
                    this._percscarti = value;
                    this.OnPropertyChanged("Percscarti");
                }
            }
        }
        private System.Nullable<System.Decimal> _percscarti;

        [DataMember()]
        [WellFormedNumber(3, 0)]
        public System.Nullable<System.Decimal> Priorita
        {
            get
            {
                return this._priorita;
            }
            set
            {
                if (!Equals(value, this._priorita))
                {
                    this.OnPropertyChanging("Priorita");
                    this._priorita = value;
                    this.OnPropertyChanged("Priorita");
                }
            }
        }
        private System.Nullable<System.Decimal> _priorita;

        /// <summary>
        /// First of two quantity fields with the same shape; each has its own backing field and its
        /// own change events.
        /// </summary>
        [DataMember()]
        [WellFormedNumber(14, 3)]
        [Mandatory()]
        public System.Decimal Qta1ulacqven
        {
            get
            {
                return this._qta1ulacqven;
            }
            set
            {
                if (!Equals(value, this._qta1ulacqven))
                {
                    this.OnPropertyChanging("Qta1ulacqven");
                    this._qta1ulacqven = value;
                    this.OnPropertyChanged("Qta1ulacqven");
                }
            }
        }
        private System.Decimal _qta1ulacqven;

        [DataMember()]
        [WellFormedNumber(14, 3)]
        [Mandatory()]
        public System.Decimal Qta2ulacqven
        {
            get
            {
                return this._qta2ulacqven;
            }
            set
            {
                if (!Equals(value, this._qta2ulacqven))
                {
                    this.OnPropertyChanging("Qta2ulacqven");
                    this._qta2ulacqven = value;
                    this.OnPropertyChanged("Qta2ulacqven");
                }
            }
        }
        private System.Decimal _qta2ulacqven;

        /// <summary>
        /// Key member, filled from the attached ClienteFornitoreMG's TipoCf and set to 0 when that
        /// reference is cleared.
        /// </summary>
        [DataMember()]
        [WellFormedNumber(1, 0)]
        [Mandatory()]
        public System.Decimal TipocfCg44
        {
            get
            {
                return this._tipocfCg44;
            }
            set
            {
                if (!Equals(value, this._tipocfCg44))
                {
                    this.OnPropertyChanging("TipocfCg44");
                    this._tipocfCg44 = value;
                    this.OnPropertyChanged("TipocfCg44");
                }
            }
        }
        private System.Decimal _tipocfCg44;

        /// <summary>
        /// Short text limited to three characters by its attribute.
        /// </summary>
        [DataMember()]
        [MaxTextLength(3)]
        public System.String Umcf
        {
            get
            {
                return this._umcf;
            }
            set
            {
                if (!Equals(value, this._umcf))
                {
                    this.OnPropertyChanging("Umcf");
                    this._umcf = value;
                    this.OnPropertyChanged("Umcf");
                }
            }
        }
        private System.String _umcf;


        /// <summary>
        /// Gets the current key.
        /// </summary>
        /// <value>The current key.</value>
        public new ClienteFornitoreArticoloMGKey CurrentKey
        {
            get
            {
                // Hides the base CurrentKey and reaches the base value through the IEntityWithKey
                // interface. A null key comes back as null, and a key of any other type makes the
                // cast throw InvalidCastException.
                return (ClienteFornitoreArticoloMGKey)((IEntityWithKey)this).CurrentKey;
            }
        }
        #endregion

        #region Navigation Properties

        
        /// <summary>
        /// Reference to the related article. Assigning it also rewrites CodArtMg66 and OpzioneMg5e,
        /// so those two internal values stay in step with the reference.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [ExternalRelation()]
        public ArticoloMG ArticoloMG
        {
            get
            {
                return this._articoloMG;
            }
            set
            {
                if (!Equals(value, this._articoloMG))
                {
                    this.OnPropertyChanging("ArticoloMG");
                    this._articoloMG = value;
                    // The field is stored before the two reads below, so this.ArticoloMG already
                    // returns the new article. The copied properties raise their own change events
                    // between ArticoloMG's Changing and Changed.
                    if (value != null)
                    {
                        // Property names are passed as strings, so the compiler does not check
                        // them against ArticoloMG. The string casts accept null but throw if the
                        // returned object is not a string.
                        this.CodArtMg66 = (System.String)this.ArticoloMG.GetPropertyValue("CodiceArticoloMG");
                        this.OpzioneMg5e = (System.String)this.ArticoloMG.GetPropertyValue("OpzioneMg5e");
                    }
                    else
                    {
                        // Clearing the article sets both copied values to null.
                        this.CodArtMg66 = default(System.String);
                        this.OpzioneMg5e = default(System.String);
                    }
                    this.OnPropertyChanged("ArticoloMG");
                }
            }
        }

        /// <summary>
        /// Backing field for the article reference; only the ArticoloMG setter writes it.
        /// </summary>
        private ArticoloMG _articoloMG;
        
        /// <summary>
        /// Reference to the related customer or supplier. It supplies two of the four key members,
        /// so assigning it changes this entity's Equals result and hash code. An instance already
        /// stored in a hash-based collection will not be found by lookup after the reassignment.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [ExternalRelation()]
        public ClienteFornitoreMG ClienteFornitoreMG
        {
            get
            {
                return this._clienteFornitoreMG;
            }
            set
            {
                if (!Equals(value, this._clienteFornitoreMG))
                {
                    this.OnPropertyChanging("ClienteFornitoreMG");
                    this._clienteFornitoreMG = value;
                    if (value != null)
                    {
                        // These are unboxing casts: the returned object must be a boxed decimal.
                        // Null throws NullReferenceException, and a boxed int or other type throws
                        // InvalidCastException.
                        this.CliforCg44 = (System.Decimal)this.ClienteFornitoreMG.GetPropertyValue("CliFor");
                        this.TipocfCg44 = (System.Decimal)this.ClienteFornitoreMG.GetPropertyValue("TipoCf");
                    }
                    else
                    {
                        // Clearing the reference resets both key members to 0. For example,
                        // CliforCg44 = 5 and TipocfCg44 = 1 both become 0, which changes the key.
                        this.CliforCg44 = default(System.Decimal);
                        this.TipocfCg44 = default(System.Decimal);
                    }
                    this.OnPropertyChanged("ClienteFornitoreMG");
                }
            }
        }

        /// <summary>
        /// Backing field for the customer or supplier reference; only its setter writes it.
        /// </summary>
        private ClienteFornitoreMG _clienteFornitoreMG;
        
        #endregion

        #region External Instance Management

        /// <summary>
        /// Sets the external reference on ArticoloMG from the given key.
        /// </summary>
        /// <param name="externalKey">Key of the external instance.</param>
        public void SetExternal_ArticoloMG_FromKey(ArticoloMG.ArticoloMGKey externalKey)
        {
            // The first argument is the same string as Informations.ArticoloMG and the name of the
            // navigation property above; what loading does depends on the base class.
            this.LoadExternal("ArticoloMG", externalKey);
        }

        /// <summary>
        /// Sets the external reference on ClienteFornitoreMG from the given key.
        /// </summary>
        /// <param name="externalKey">Key of the external instance.</param>
        public void SetExternal_ClienteFornitoreMG_FromKey(ClienteFornitoreMG.ClienteFornitoreMGKey externalKey)
        {
            // Same pattern as the article variant, using the ClienteFornitoreMG navigation name
            // and a key of the matching type.
            this.LoadExternal("ClienteFornitoreMG", externalKey);
        }

        #endregion

        #region Equals & GetHashCode

        /// <summary>
        /// The direct cast below relies on base.Equals returning false for null and for objects of
        /// another type; if it returned true for those, the cast would throw. Only the four key
        /// members are compared, so two instances that differ only in Descartcf or Lottomax are
        /// equal.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (!base.Equals(obj))
                return false;

            var other = (ClienteFornitoreArticoloMG)obj;

            if (!Equals(this.Artclifor, other.Artclifor)) return false;
            if (!Equals(this.CliforCg44, other.CliforCg44)) return false;
            if (!Equals(this.DittaCg18, other.DittaCg18)) return false;
            if (!Equals(this.TipocfCg44, other.TipocfCg44)) return false;
            // An extra base-class check that can only turn an equal result into unequal. It has no
            // counterpart in GetHashCode, which is consistent because it never makes unequal
            // objects equal.
            if (!this.CustomEqualityEvaluationForAddedItems(other)) return false;

            // The class does not implement this interface itself. A derived type that does
            // implement it adds its own comparison; otherwise the key comparison decides.
            var t = this as ICanExtendEntityEquals<ClienteFornitoreArticoloMG>;

            if (t == null) return true;

            return t.ExtendEquals(other);
        }

        public override int GetHashCode()
        {
            // XOR of the four key hashes, with a null Artclifor contributing 0, so equal keys give
            // equal hashes. XOR ignores order: CliforCg44 = 3 with TipocfCg44 = 1 and CliforCg44 =
            // 1 with TipocfCg44 = 3 hash the same, and Equals still tells them apart.
            var result = (this.Artclifor == null ? 0 : this.Artclifor.GetHashCode())
                  ^ this.CliforCg44.GetHashCode()
                  ^ this.DittaCg18.GetHashCode()
                  ^ this.TipocfCg44.GetHashCode();

            var t = this as ICanExtendEntityEquals<ClienteFornitoreArticoloMG>;

            if (t == null) return result;

            // The extension hash is folded in only when the extension equality is present, keeping
            // hash and Equals in step.
            return result ^ t.ExtendGetHashCode();
        }

        public static bool operator ==(ClienteFornitoreArticoloMG obj, ClienteFornitoreArticoloMG other)
        {
            // Casting to object compares references without calling this operator again. Two nulls
            // are equal, null against an instance is false, and otherwise the virtual Equals
            // decides.
            return ((object)obj == null) ? ((object)other == null) : obj.Equals(other);
        }

        public static bool operator !=(ClienteFornitoreArticoloMG obj, ClienteFornitoreArticoloMG other)
        {
            // Defined through == so the two operators can never disagree.
            return !(obj == other);
        }

        #endregion

        #region Key Creation

        /// <summary>
        /// Creates an empty key with no owning entity, so its properties use their own private
        /// fields.
        /// </summary>
        public override IEntityKey CreateKey()
        {
            return new ClienteFornitoreArticoloMGKey();
        }

        public override IEntityKey CreateKey(IEntity currentEntity)
        {
            // Throws InvalidCastException if given an entity of another type. The resulting key
            // reads its values from that entity through EntityOwner.
            return new ClienteFornitoreArticoloMGKey((ClienteFornitoreArticoloMG)currentEntity);
        }

        #endregion

        #region Key Classes

        /// <summary>
        /// Composite key of the four key members. Each property works in two modes: with an owning
        /// entity it reads from and writes to that entity; without one it uses its own private
        /// field.
        /// </summary>
        [DataContract(IsReference = true)]
        public class ClienteFornitoreArticoloMGKey : BaseKey
        {
            /// <summary>
            /// Initializes a new instance of the <see cref="ClienteFornitoreArticoloMGKey"/> class.
            /// </summary>
            public ClienteFornitoreArticoloMGKey()
            {
            }

            /// <summary>
            /// Initializes a new instance of the <see cref="ClienteFornitoreArticoloMGKey"/> class.
            /// </summary>
            /// <param name="currentEntity">The current entity.</param>
            public ClienteFornitoreArticoloMGKey(ClienteFornitoreArticoloMG currentEntity) : base(currentEntity)
            {
            }


            [DataMember()]
            public System.String Artclifor
            {
                get
                {
                    // While an owner is attached, the owner's current value wins, so the key
                    // follows later changes made directly on the entity and the private field is
                    // not consulted.
                    if (this.EntityOwner != null)
                    {
                        return ((ClienteFornitoreArticoloMG)this.EntityOwner).Artclifor;
                    }
                    return this._artclifor;
                }
                set
                {
                    // The value is stored locally first and then forwarded. With an owner
                    // attached, the forward goes through the entity's setter and raises its change
                    // events; without one, only the local field changes.
                    this._artclifor = value;
                    if (this.EntityOwner != null)
                    {
                        ((ClienteFornitoreArticoloMG)this.EntityOwner).Artclifor = value;
                    }
                }
            }

            /// <summary>
            /// Holds the value only for keys without an owning entity. With an owner it can lag
            /// behind the entity, but the getter never reads it then.
            /// </summary>
            private System.String _artclifor;
            /// <summary>
            /// Same read-through and write-through scheme as Artclifor, for the customer or
            /// supplier number.
            /// </summary>
            [DataMember()]
            public System.Decimal CliforCg44
            {
                get
                {
                    if (this.EntityOwner != null)
                    {
                        return ((ClienteFornitoreArticoloMG)this.EntityOwner).CliforCg44;
                    }
                    return this._cliforCg44;
                }
                set
                {
                    this._cliforCg44 = value;
                    if (this.EntityOwner != null)
                    {
                        ((ClienteFornitoreArticoloMG)this.EntityOwner).CliforCg44 = value;
                    }
                }
            }

            private System.Decimal _cliforCg44;
            /// <summary>
            /// Same scheme; this is the only key member that neither navigation setter fills, so it
            /// is usually set here or on the entity directly.
            /// </summary>
            [DataMember()]
            public System.Decimal DittaCg18
            {
                get
                {
                    if (this.EntityOwner != null)
                    {
                        return ((ClienteFornitoreArticoloMG)this.EntityOwner).DittaCg18;
                    }
                    return this._dittaCg18;
                }
                set
                {
                    this._dittaCg18 = value;
                    if (this.EntityOwner != null)
                    {
                        ((ClienteFornitoreArticoloMG)this.EntityOwner).DittaCg18 = value;
                    }
                }
            }

            private System.Decimal _dittaCg18;
            /// <summary>
            /// Same scheme, for the customer/supplier type value that the ClienteFornitoreMG setter
            /// also writes.
            /// </summary>
            [DataMember()]
            public System.Decimal TipocfCg44
            {
                get
                {
                    if (this.EntityOwner != null)
                    {
                        return ((ClienteFornitoreArticoloMG)this.EntityOwner).TipocfCg44;
                    }
                    return this._tipocfCg44;
                }
                set
                {
                    this._tipocfCg44 = value;
                    if (this.EntityOwner != null)
                    {
                        ((ClienteFornitoreArticoloMG)this.EntityOwner).TipocfCg44 = value;
                    }
                }
            }

            private System.Decimal _tipocfCg44;
        }

        #endregion

        #region Database Informations

        /// <summary>
        /// Class that contains informations about physical database structure.
        /// This class cannot be inherited.
        /// </summary>
        public static class DatabaseInformations
        {
            /// <summary>
            /// Represents database table name for this entity set.
            /// </summary>
            public const string TableName = "MG73_ARTCLIFOR";

            /// <summary>
            /// This column name is the same string as TableName, so a lookup by name alone cannot
            /// tell the table from this column.
            /// </summary>
            public const string Artclifor = "MG73_ARTCLIFOR";
            /// <summary>
            /// Column for the value the ClienteFornitoreMG setter fills; TipocfCg44's column below
            /// is filled the same way.
            /// </summary>
            public const string CliforCg44 = "MG73_CLIFOR_CG44";
            public const string CodAffidabil = "MG73_CODAFFIDABIL";
            /// <summary>
            /// Column for the article code copied from ArticoloMG; OpzioneMg5e's column is the
            /// other value copied that way.
            /// </summary>
            public const string CodArtMg66 = "MG73_CODART_MG66";
            public const string CodFlessibil = "MG73_CODFLESSIBIL";
            public const string Colliulacqven = "MG73_COLLIULACQVEN";
            public const string ConfriferMg96 = "MG73_CONFRIFER_MG96";
            public const string Descartcf = "MG73_DESCARTCF";
            public const string Descartestcf = "MG73_DESCARTESTCF";
            /// <summary>
            /// Column for the one key member that no navigation property fills.
            /// </summary>
            public const string DittaCg18 = "MG73_DITTA_CG18";
            public const string Dtcreaz = "MG73_DTCREAZ";
            public const string Dtdismissione = "MG73_DTDISMISSIONE";
            public const string Dtultacqven = "MG73_DTULTACQVEN";
            public const string Dtultagg = "MG73_DTULTAGG";
            public const string Fattconv = "MG73_FATTCONV";
            public const string FlgDescpers = "MG73_FLGDESCPERS";
            public const string FlgForpref = "MG73_FLGFORPREF";
            public const string FlgLottifix = "MG73_FLGLOTTIFIX";
            public const string Ggcons = "MG73_GGCONS";
            public const string IdmediaCg99 = "MG73_IDMEDIA_CG99";
            public const string Impspese = "MG73_IMPSPESE";
            public const string IndArtstam = "MG73_INDARTSTAM";
            public const string IndCalcprecf = "MG73_INDCALCPRECF";
            public const string IndCalcqtacf = "MG73_INDCALCQTACF";
            public const string IndDisprod = "MG73_INDDISPROD";
            public const string IndGiorni = "MG73_INDGIORNI";
            public const string Lottomax = "MG73_LOTTOMAX";
            public const string Lottomin = "MG73_LOTTOMIN";
            public const string Lottomult = "MG73_LOTTOMULT";
            public const string Noteartcf = "MG73_NOTEARTCF";
            public const string OpzioneMg5e = "MG73_OPZIONE_MG5E";
            public const string Percripart = "MG73_PERCRIPART";
            public const string Percscarti = "MG73_PERCSCARTI";
            public const string Priorita = "MG73_PRIORITA";
            public const string Qta1ulacqven = "MG73_QTA1ULACQVEN";
            public const string Qta2ulacqven = "MG73_QTA2ULACQVEN";
            public const string TipocfCg44 = "MG73_TIPOCF_CG44";
            public const string Umcf = "MG73_UMCF";
        }

        #endregion

        #region Informations

        /// <summary>
        /// Contains constants that represent information on this entity.
        /// This class cannot be inherited.
        /// </summary>
        public static class Informations
        {
            /// <summary>
            /// Entity name.
            /// </summary>
            public const string EntityName = "ClienteFornitoreArticoloMG";

            /// <summary>
            /// Entity Set name.
            /// </summary>
            public const string EntitySetName = "ClienteFornitoreArticoloMGSet";
            /// <summary>
            /// Each constant matches its property name exactly and the literal passed to
            /// OnPropertyChanging and OnPropertyChanged in that property's setter, so it can be
            /// compared with event arguments.
            /// </summary>
            public const string Artclifor = "Artclifor";
            public const string CliforCg44 = "CliforCg44";
            public const string CodAffidabil = "CodAffidabil";
            public const string CodArtMg66 = "CodArtMg66";
            public const string CodFlessibil = "CodFlessibil";
            public const string Colliulacqven = "Colliulacqven";
            public const string ConfriferMg96 = "ConfriferMg96";
            public const string Descartcf = "Descartcf";
            public const string Descartestcf = "Descartestcf";
            public const string DittaCg18 = "DittaCg18";
            public const string Dtcreaz = "Dtcreaz";
            public const string Dtdismissione = "Dtdismissione";
            public const string Dtultacqven = "Dtultacqven";
            public const string Dtultagg = "Dtultagg";
            public const string Fattconv = "Fattconv";
            public const string FlgDescpers = "FlgDescpers";
            public const string FlgForpref = "FlgForpref";
            public const string FlgLottifix = "FlgLottifix";
            public const string Ggcons = "Ggcons";
            public const string IdmediaCg99 = "IdmediaCg99";
            public const string Impspese = "Impspese";
            public const string IndArtstam = "IndArtstam";
            public const string IndCalcprecf = "IndCalcprecf";
            public const string IndCalcqtacf = "IndCalcqtacf";
            public const string IndDisprod = "IndDisprod";
            public const string IndGiorni = "IndGiorni";
            public const string Lottomax = "Lottomax";
            public const string Lottomin = "Lottomin";
            public const string Lottomult = "Lottomult";
            public const string Noteartcf = "Noteartcf";
            public const string OpzioneMg5e = "OpzioneMg5e";
            public const string Percripart = "Percripart";
            public const string Percscarti = "Percscarti";
            public const string Priorita = "Priorita";
            public const string Qta1ulacqven = "Qta1ulacqven";
            public const string Qta2ulacqven = "Qta2ulacqven";
            public const string TipocfCg44 = "TipocfCg44";
            public const string Umcf = "Umcf";
            /// <summary>
            /// Navigation property names. The ArticoloMG string is also the one passed to
            /// LoadExternal by SetExternal_ArticoloMG_FromKey.
            /// </summary>
            public const string ArticoloMG = "ArticoloMG";
            public const string ClienteFornitoreMG = "ClienteFornitoreMG";
        }

        #endregion
    }
}
