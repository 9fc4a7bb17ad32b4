/*
 * Defines a serializable entity whose properties map to the columns named in the nested
 * DatabaseInformations class, with CodCaus as its sole key value. Every property setter follows
 * the same pattern: it raises a changing notification, stores the field and raises a changed
 * notification, and it does nothing when the new value equals the old one. The Descr setter also
 * pushes the new text into the DescrizioniLingua child set, using the current Idprov and
 * IdEntityWithDescriptions, so Idprov should hold its final value before Descr is assigned. Two
 * child sets, built with this entity as owner, are registered with the base class, either in the
 * constructor or lazily in their getters. Equality, hashing and the nested CausaleCIKey all turn
 * on CodCaus, and the key reads and writes it through its owning entity when it has one.
 */
using System;
using System.Linq;
using System.Runtime.Serialization;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;

namespace SolraDex.Alyante.CI_TabelleModulo
{
    /// <summary>
    /// Causali movimenti di magazzino.
    /// </summary>    
    [DataContract(IsReference = true), MetadataType(typeof(CausaleCI_Validations))]
    public class CausaleCI : BaseEntity, IEntityWithTypedKey<CausaleCI.CausaleCIKey>
    {
        /// <summary>
        /// Initializes a new instance of the entity class.
        /// </summary>
        public CausaleCI()
            : base()
        {          
            // The value goes straight into the backing field, so no change notification fires
            // during construction. PostSet_Descr later passes it to the description helper as the
            // entity id each time Descr changes.
            _idEntityWithDescriptions = 903;
            // Assigning through the internal setter registers the new set with
            // AddChildrenCollection. Because the field is still null here, the equality check
            // passes and the RemoveChildrenCollection branch is skipped.
            ControlloContiCollegati = new ControlloContoCISet(this);
            // This set must exist before any Descr assignment, because PostSet_Descr hands it to
            // the description helper. The getter would also create it lazily if the field were
            // still null.
            DescrizioniLingua = new DescrizioneLinguaCISet(this);
        }
        
        /// <summary>
        /// A static constructor runs once, before the type is first used, so the registration
        /// happens before any instance is created or described. TypeDescriptor queries on CausaleCI
        /// then see the attributes declared on CausaleCI_Validations, as well as those placed
        /// directly on this class.
        /// </summary>
        static CausaleCI()
        {
            // We want to perform this association also for WCF, to allow the access to metadata from the client.
            TypeDescriptor.AddProviderTransparent(
                new AssociatedMetadataTypeTypeDescriptionProvider(typeof(CausaleCI), typeof(CausaleCI_Validations)), typeof(CausaleCI));
        }
        
        /// <summary>
        /// Like the other fields, this is read only by its own property, so a direct write to it
        /// skips both change notifications.
        /// </summary>
        private string _causcollrifCi03;
        /// <summary>
        /// Campo Causcollrif.
        /// </summary>
        [DataMember, MaxTextLength(4)]
        public string CauscollrifCi03
        {
            get { return _causcollrifCi03; }
            set
            {
                // Object.Equals copes with null on either side and compares strings by value.
                // Assigning the same text again, or null when the field is already null, raises no
                // notification at all.
                if (!Object.Equals(value, _causcollrifCi03))
                {
                    // The old value is still in the field when the changing notification runs, and
                    // the new value is in place when the changed notification runs. Moving the
                    // assignment outside the two calls would break that guarantee for handlers.
                    OnPropertyChanging("CauscollrifCi03");
                    _causcollrifCi03 = value;
                    OnPropertyChanged("CauscollrifCi03");
                }
            }
        }

        /// <summary>
        /// CodCaus is the only value that Equals and GetHashCode compare, and CausaleCIKey reads
        /// and writes it through its owner. Changing it on an instance held in a hash-based
        /// collection therefore changes that instance's hash code.
        /// </summary>
        private string _codCaus;
        /// <summary>
        /// Campo CodCaus.
        /// </summary>
        [DataMember, MaxTextLength(4), Mandatory]
        public string CodCaus
        {
            get { return _codCaus; }
            set
            {
                // Writes made through a bound CausaleCIKey arrive here too, so they raise the same
                // notifications as a direct assignment.
                if (!Object.Equals(value, _codCaus))
                {
                    OnPropertyChanging("CodCaus");
                    _codCaus = value;
                    OnPropertyChanged("CodCaus");
                }
            }
        }

        private string _codCauscoll;
        /// <summary>
        /// Campo CodCauscoll.
        /// </summary>
        [DataMember, MaxTextLength(4)]
        public string CodCauscoll
        {
            get { return _codCauscoll; }
            set
            {
                if (!Object.Equals(value, _codCauscoll))
                {
                    OnPropertyChanging("CodCauscoll");
                    _codCauscoll = value;
                    OnPropertyChanged("CodCauscoll");
                }
            }
        }

        /// <summary>
        /// Descr is the one property whose setter triggers side effects beyond notification.
        /// </summary>
        private string _descr;
        /// <summary>
        /// Campo Descr.
        /// </summary>
        [DataMember, MaxTextLength(40), Mandatory]
        public string Descr
        {
            get { return _descr; }
            set
            {
                if (!Object.Equals(value, _descr))
                {
                    // Only a value that really differs reaches this point, so reassigning the same
                    // description never touches the description set.
                    OnPropertyChanging("Descr");
                    _descr = value;
                    // PostSet_Descr runs after the field is stored but before the changed
                    // notification. Handlers of that notification therefore already see the
                    // description set updated with the new text.
                    PostSet_Descr(value);
                    OnPropertyChanged("Descr");
                }
            }
        }
        /// <summary>
        /// The helper receives the description set, the new text, the current Idprov,
        /// IdEntityWithDescriptions and a constant false. Idprov is read at call time, so assigning
        /// Descr and then Idprov leaves the helper call with the older Idprov.
        /// </summary>
        private void PostSet_Descr(String value)
        {
            // Reading DescrizioniLingua through the property rather than the field means the set
            // is created and registered first if it is still null.
            DescrizioniLinguaCIHelper.InsertOrUpdateDescription(DescrizioniLingua, value, this.Idprov, this.IdEntityWithDescriptions, false);
        }

        private decimal _flgAutomatico;
        /// <summary>
        /// Campo FlgAutomatico.
        /// </summary>
        [DataMember, WellFormedNumber(1, 0), Mandatory]
        public decimal FlgAutomatico
        {
            get { return _flgAutomatico; }
            set
            {
                // The decimal values are boxed and compared with decimal equality, which ignores
                // scale. Assigning 1.0m over a stored 1m therefore counts as no change and raises
                // nothing.
                if (!Object.Equals(value, _flgAutomatico))
                {
                    OnPropertyChanging("FlgAutomatico");
                    _flgAutomatico = value;
                    OnPropertyChanged("FlgAutomatico");
                }
            }
        }

        private decimal _flgCostomanod;
        /// <summary>
        /// Campo FlgCostomanod.
        /// </summary>
        [DataMember, WellFormedNumber(1, 0), Mandatory]
        public decimal FlgCostomanod
        {
            get { return _flgCostomanod; }
            set
            {
                if (!Object.Equals(value, _flgCostomanod))
                {
                    OnPropertyChanging("FlgCostomanod");
                    _flgCostomanod = value;
                    OnPropertyChanged("FlgCostomanod");
                }
            }
        }

        private decimal _flgInvsegno;
        /// <summary>
        /// Campo FlgInvsegno.
        /// </summary>
        [DataMember, WellFormedNumber(1, 0), Mandatory]
        public decimal FlgInvsegno
        {
            get { return _flgInvsegno; }
            set
            {
                if (!Object.Equals(value, _flgInvsegno))
                {
                    OnPropertyChanging("FlgInvsegno");
                    _flgInvsegno = value;
                    OnPropertyChanged("FlgInvsegno");
                }
            }
        }

        private decimal _flgNumautom;
        /// <summary>
        /// Campo FlgNumautom.
        /// </summary>
        [DataMember, WellFormedNumber(1, 0), Mandatory]
        public decimal FlgNumautom
        {
            get { return _flgNumautom; }
            set
            {
                if (!Object.Equals(value, _flgNumautom))
                {
                    OnPropertyChanging("FlgNumautom");
                    _flgNumautom = value;
                    OnPropertyChanged("FlgNumautom");
                }
            }
        }

        private decimal _flgObblcommessa;
        /// <summary>
        /// Campo FlgObblcommessa.
        /// </summary>
        [DataMember, WellFormedNumber(1, 0), Mandatory]
        public decimal FlgObblcommessa
        {
            get { return _flgObblcommessa; }
            set
            {
                if (!Object.Equals(value, _flgObblcommessa))
                {
                    OnPropertyChanging("FlgObblcommessa");
                    _flgObblcommessa = value;
                    OnPropertyChanged("FlgObblcommessa");
                }
            }
        }

        private decimal _flgObblcompetenza;
        /// <summary>
        /// Campo FlgObblcompetenza.
        /// </summary>
        [DataMember, WellFormedNumber(1, 0), Mandatory]
        public decimal FlgObblcompetenza
        {
            get { return _flgObblcompetenza; }
            set
            {
                if (!Object.Equals(value, _flgObblcompetenza))
                {
                    OnPropertyChanging("FlgObblcompetenza");
                    _flgObblcompetenza = value;
                    OnPropertyChanged("FlgObblcompetenza");
                }
            }
        }

        private decimal _flgObblprogetto;
        /// <summary>
        /// Campo FlgObblprogetto.
        /// </summary>
        [DataMember, WellFormedNumber(1, 0), Mandatory]
        public decimal FlgObblprogetto
        {
            get { return _flgObblprogetto; }
            set
            {
                if (!Object.Equals(value, _flgObblprogetto))
                {
                    OnPropertyChanging("FlgObblprogetto");
                    _flgObblprogetto = value;
                    OnPropertyChanged("FlgObblprogetto");
                }
            }
        }

        private decimal _flgRiccommessa;
        /// <summary>
        /// Campo FlgRiccommessa.
        /// </summary>
        [DataMember, WellFormedNumber(1, 0), Mandatory]
        public decimal FlgRiccommessa
        {
            get { return _flgRiccommessa; }
            set
            {
                if (!Object.Equals(value, _flgRiccommessa))
                {
                    OnPropertyChanging("FlgRiccommessa");
                    _flgRiccommessa = value;
                    OnPropertyChanged("FlgRiccommessa");
                }
            }
        }

        private decimal _flgRiccompetenza;
        /// <summary>
        /// Campo FlgRiccompetenza.
        /// </summary>
        [DataMember, WellFormedNumber(1, 0), Mandatory]
        public decimal FlgRiccompetenza
        {
            get { return _flgRiccompetenza; }
            set
            {
                if (!Object.Equals(value, _flgRiccompetenza))
                {
                    OnPropertyChanging("FlgRiccompetenza");
                    _flgRiccompetenza = value;
                    OnPropertyChanged("FlgRiccompetenza");
                }
            }
        }

        private decimal _flgRicprogetto;
        /// <summary>
        /// Campo FlgRicprogetto.
        /// </summary>
        [DataMember, WellFormedNumber(1, 0), Mandatory]
        public decimal FlgRicprogetto
        {
            get { return _flgRicprogetto; }
            set
            {
                if (!Object.Equals(value, _flgRicprogetto))
                {
                    OnPropertyChanging("FlgRicprogetto");
                    _flgRicprogetto = value;
                    OnPropertyChanged("FlgRicprogetto");
                }
            }
        }

        private decimal _flgRilprog;
        /// <summary>
        /// Campo FlgRilprog.
        /// </summary>
        [DataMember, WellFormedNumber(1, 0), Mandatory]
        public decimal FlgRilprog
        {
            get { return _flgRilprog; }
            set
            {
                if (!Object.Equals(value, _flgRilprog))
                {
                    OnPropertyChanging("FlgRilprog");
                    _flgRilprog = value;
                    OnPropertyChanged("FlgRilprog");
                }
            }
        }

        private byte _flgTipomovdaorigine;
        /// <summary>
        /// Campo FlgTipomovdaorigine.
        /// </summary>
        [DataMember, Mandatory]
        public byte FlgTipomovdaorigine
        {
            get { return _flgTipomovdaorigine; }
            set
            {
                // Byte values are boxed and compared by value, so reassigning the stored number is
                // ignored.
                if (!Object.Equals(value, _flgTipomovdaorigine))
                {
                    OnPropertyChanging("FlgTipomovdaorigine");
                    _flgTipomovdaorigine = value;
                    OnPropertyChanged("FlgTipomovdaorigine");
                }
            }
        }

        /// <summary>
        /// Only the constructor assigns this value, and it writes the backing field directly.
        /// Outside code cannot set it because the setter is private.
        /// </summary>
        private int? _idEntityWithDescriptions;
        /// <summary>
        /// Campo IdEntityWithDescriptions.
        /// </summary>
        [DataMember]
        public int? IdEntityWithDescriptions
        {
            get { return _idEntityWithDescriptions; }
            private set
            {
                if (!Object.Equals(value, _idEntityWithDescriptions))
                {
                    OnPropertyChanging("IdEntityWithDescriptions");
                    _idEntityWithDescriptions = value;
                    OnPropertyChanged("IdEntityWithDescriptions");
                }
            }
        }

        private decimal? _idmediaCg99;
        /// <summary>
        /// Campo IdmediaCg99.
        /// </summary>
        [DataMember, WellFormedNumber(12, 0)]
        public decimal? IdmediaCg99
        {
            get { return _idmediaCg99; }
            set
            {
                // For nullable decimals, null against null counts as equal and null against any
                // number counts as different. Clearing a value that is already null therefore
                // raises nothing.
                if (!Object.Equals(value, _idmediaCg99))
                {
                    OnPropertyChanging("IdmediaCg99");
                    _idmediaCg99 = value;
                    OnPropertyChanged("IdmediaCg99");
                }
            }
        }

        /// <summary>
        /// PostSet_Descr reads this value each time Descr changes, so it should be set before the
        /// description.
        /// </summary>
        private decimal _idprov;
        /// <summary>
        /// Campo Idprov.
        /// </summary>
        [DataMember, WellFormedNumber(18, 0), Mandatory]
        public decimal Idprov
        {
            get { return _idprov; }
            set
            {
                if (!Object.Equals(value, _idprov))
                {
                    OnPropertyChanging("Idprov");
                    _idprov = value;
                    OnPropertyChanged("Idprov");
                }
            }
        }

        private decimal _indCorrmag;
        /// <summary>
        /// Campo IndCorrmag.
        /// </summary>
        [DataMember, WellFormedNumber(2, 0), Mandatory]
        public decimal IndCorrmag
        {
            get { return _indCorrmag; }
            set
            {
                if (!Object.Equals(value, _indCorrmag))
                {
                    OnPropertyChanging("IndCorrmag");
                    _indCorrmag = value;
                    OnPropertyChanged("IndCorrmag");
                }
            }
        }

        private decimal _indMovcostipers;
        /// <summary>
        /// Campo IndMovcostipers.
        /// </summary>
        [DataMember, WellFormedNumber(2, 0), Mandatory]
        public decimal IndMovcostipers
        {
            get { return _indMovcostipers; }
            set
            {
                if (!Object.Equals(value, _indMovcostipers))
                {
                    OnPropertyChanging("IndMovcostipers");
                    _indMovcostipers = value;
                    OnPropertyChanged("IndMovcostipers");
                }
            }
        }

        private decimal _indOperazione;
        /// <summary>
        /// Campo IndOperazione.
        /// </summary>
        [DataMember, WellFormedNumber(2, 0), Mandatory]
        public decimal IndOperazione
        {
            get { return _indOperazione; }
            set
            {
                if (!Object.Equals(value, _indOperazione))
                {
                    OnPropertyChanging("IndOperazione");
                    _indOperazione = value;
                    OnPropertyChanged("IndOperazione");
                }
            }
        }

        private decimal _indPropcosto;
        /// <summary>
        /// Campo IndPropcosto.
        /// </summary>
        [DataMember, WellFormedNumber(2, 0), Mandatory]
        public decimal IndPropcosto
        {
            get { return _indPropcosto; }
            set
            {
                if (!Object.Equals(value, _indPropcosto))
                {
                    OnPropertyChanging("IndPropcosto");
                    _indPropcosto = value;
                    OnPropertyChanged("IndPropcosto");
                }
            }
        }

        private decimal _indProvcosto;
        /// <summary>
        /// Campo IndProvcosto.
        /// </summary>
        [DataMember, WellFormedNumber(2, 0), Mandatory]
        public decimal IndProvcosto
        {
            get { return _indProvcosto; }
            set
            {
                if (!Object.Equals(value, _indProvcosto))
                {
                    OnPropertyChanging("IndProvcosto");
                    _indProvcosto = value;
                    OnPropertyChanged("IndProvcosto");
                }
            }
        }

        private decimal _indQuadratura;
        /// <summary>
        /// Campo IndQuadratura.
        /// </summary>
        [DataMember, WellFormedNumber(2, 0), Mandatory]
        public decimal IndQuadratura
        {
            get { return _indQuadratura; }
            set
            {
                if (!Object.Equals(value, _indQuadratura))
                {
                    OnPropertyChanging("IndQuadratura");
                    _indQuadratura = value;
                    OnPropertyChanged("IndQuadratura");
                }
            }
        }

        private byte _indRegoridest;
        /// <summary>
        /// Campo IndRegoridest.
        /// </summary>
        [DataMember, Mandatory]
        public byte IndRegoridest
        {
            get { return _indRegoridest; }
            set
            {
                if (!Object.Equals(value, _indRegoridest))
                {
                    OnPropertyChanging("IndRegoridest");
                    _indRegoridest = value;
                    OnPropertyChanged("IndRegoridest");
                }
            }
        }

        private byte _indRegvalqta;
        /// <summary>
        /// Campo IndRegvalqta.
        /// </summary>
        [DataMember, Mandatory]
        public byte IndRegvalqta
        {
            get { return _indRegvalqta; }
            set
            {
                if (!Object.Equals(value, _indRegvalqta))
                {
                    OnPropertyChanging("IndRegvalqta");
                    _indRegvalqta = value;
                    OnPropertyChanged("IndRegvalqta");
                }
            }
        }

        private decimal _indRicclifor;
        /// <summary>
        /// Campo IndRicclifor.
        /// </summary>
        [DataMember, WellFormedNumber(2, 0), Mandatory]
        public decimal IndRicclifor
        {
            get { return _indRicclifor; }
            set
            {
                if (!Object.Equals(value, _indRicclifor))
                {
                    OnPropertyChanging("IndRicclifor");
                    _indRicclifor = value;
                    OnPropertyChanged("IndRicclifor");
                }
            }
        }

        private decimal? _indStaperCi04;
        /// <summary>
        /// Campo IndStaperCi04.
        /// </summary>
        [DataMember, WellFormedNumber(2, 0)]
        public decimal? IndStaperCi04
        {
            get { return _indStaperCi04; }
            set
            {
                // A null here differs from 0m, so switching between them raises both
                // notifications.
                if (!Object.Equals(value, _indStaperCi04))
                {
                    OnPropertyChanging("IndStaperCi04");
                    _indStaperCi04 = value;
                    OnPropertyChanged("IndStaperCi04");
                }
            }
        }

        private decimal _indTipocosric;
        /// <summary>
        /// Campo IndTipocosric.
        /// </summary>
        [DataMember, WellFormedNumber(2, 0), Mandatory]
        public decimal IndTipocosric
        {
            get { return _indTipocosric; }
            set
            {
                if (!Object.Equals(value, _indTipocosric))
                {
                    OnPropertyChanging("IndTipocosric");
                    _indTipocosric = value;
                    OnPropertyChanged("IndTipocosric");
                }
            }
        }

        private decimal _indTipocostomag;
        /// <summary>
        /// Campo IndTipocostomag.
        /// </summary>
        [DataMember, WellFormedNumber(2, 0), Mandatory]
        public decimal IndTipocostomag
        {
            get { return _indTipocostomag; }
            set
            {
                if (!Object.Equals(value, _indTipocostomag))
                {
                    OnPropertyChanging("IndTipocostomag");
                    _indTipocostomag = value;
                    OnPropertyChanged("IndTipocostomag");
                }
            }
        }

        private byte _indTipomov;
        /// <summary>
        /// Campo IndTipomov.
        /// </summary>
        [DataMember, Mandatory]
        public byte IndTipomov
        {
            get { return _indTipomov; }
            set
            {
                if (!Object.Equals(value, _indTipomov))
                {
                    OnPropertyChanging("IndTipomov");
                    _indTipomov = value;
                    OnPropertyChanged("IndTipomov");
                }
            }
        }

        private decimal _indTipomovdati;
        /// <summary>
        /// Campo IndTipomovdati.
        /// </summary>
        [DataMember, WellFormedNumber(2, 0), Mandatory]
        public decimal IndTipomovdati
        {
            get { return _indTipomovdati; }
            set
            {
                if (!Object.Equals(value, _indTipomovdati))
                {
                    OnPropertyChanging("IndTipomovdati");
                    _indTipomovdati = value;
                    OnPropertyChanged("IndTipomovdati");
                }
            }
        }

        private decimal? _indTipopsBu01;
        /// <summary>
        /// Campo IndTipopsBu01.
        /// </summary>
        [DataMember, WellFormedNumber(2, 0)]
        public decimal? IndTipopsBu01
        {
            get { return _indTipopsBu01; }
            set
            {
                if (!Object.Equals(value, _indTipopsBu01))
                {
                    OnPropertyChanging("IndTipopsBu01");
                    _indTipopsBu01 = value;
                    OnPropertyChanged("IndTipopsBu01");
                }
            }
        }

        private string _modelloCi04;
        /// <summary>
        /// Campo ModelloCi04.
        /// </summary>
        [DataMember, MaxTextLength(14)]
        public string ModelloCi04
        {
            get { return _modelloCi04; }
            set
            {
                if (!Object.Equals(value, _modelloCi04))
                {
                    OnPropertyChanging("ModelloCi04");
                    _modelloCi04 = value;
                    OnPropertyChanged("ModelloCi04");
                }
            }
        }

        private string _sottotipopsBu01;
        /// <summary>
        /// Campo SottotipopsBu01.
        /// </summary>
        [DataMember, MaxTextLength(2)]
        public string SottotipopsBu01
        {
            get { return _sottotipopsBu01; }
            set
            {
                if (!Object.Equals(value, _sottotipopsBu01))
                {
                    OnPropertyChanging("SottotipopsBu01");
                    _sottotipopsBu01 = value;
                    OnPropertyChanged("SottotipopsBu01");
                }
            }
        }

        /// <summary>
        /// Gets current entity key.
        /// </summary>
        public new CausaleCI.CausaleCIKey CurrentKey
        {
            // The new modifier hides the base CurrentKey and exposes the typed key. The cast
            // throws an InvalidCastException if the interface returns a key of another type, and
            // it passes a null key through as null.
            get { return (CausaleCI.CausaleCIKey)((IEntityWithKey)this).CurrentKey; }
        }

        private ControlloContoCISet _controlloContiCollegati;
        /// <summary>
        /// Gets or sets controlloContiCollegati collection.
        /// </summary>
        [InternalMultipleRelation, DataMember]
        public ControlloContoCISet ControlloContiCollegati
        {
            get
            {
                // DataContractSerializer does not run constructors, so an instance created that
                // way can reach this getter with a null field. The lazy creation covers that case.
                if (_controlloContiCollegati == null)
                {
                    // we must assign field directly, otherwise properties will be executed 
                    _controlloContiCollegati = new ControlloContoCISet(this);
                    // The lazily created set is registered exactly as one assigned through the
                    // setter would be.
                    this.AddChildrenCollection(_controlloContiCollegati);
                }
                return _controlloContiCollegati;
            }
            internal set
            {
                // Assigning the set already held is a no-op, so it is never removed and re-added.
                if (!Object.Equals(value, _controlloContiCollegati))
                {
                    OnPropertyChanging("ControlloContiCollegati");
                    if (_controlloContiCollegati != null)
                    {
                        // The old set is unregistered before the new one is registered, so the
                        // entity never tracks both sets at once.
                        this.RemoveChildrenCollection(_controlloContiCollegati);
                    }
                    _controlloContiCollegati = value;
                    // The new set is registered even when the old field was null, which is the
                    // path the constructor takes.
                    this.AddChildrenCollection(_controlloContiCollegati);
                    OnPropertyChanged("ControlloContiCollegati");
                }
            }
        }

        private DescrizioneLinguaCISet _descrizioniLingua;
        /// <summary>
        /// Gets or sets descrizioniLingua collection.
        /// </summary>
        [InternalMultipleRelation, DataMember]
        public DescrizioneLinguaCISet DescrizioniLingua
        {
            get
            {
                // This follows the same lazy pattern as ControlloContiCollegati. PostSet_Descr
                // relies on it, because it reads the set through this getter.
                if (_descrizioniLingua == null)
                {
                    // we must assign field directly, otherwise properties will be executed 
                    _descrizioniLingua = new DescrizioneLinguaCISet(this);
                    this.AddChildrenCollection(_descrizioniLingua);
                }
                return _descrizioniLingua;
            }
            internal set
            {
                if (!Object.Equals(value, _descrizioniLingua))
                {
                    OnPropertyChanging("DescrizioniLingua");
                    if (_descrizioniLingua != null)
                    {
                        // Removal comes before registration here too, keeping a single tracked
                        // description set.
                        this.RemoveChildrenCollection(_descrizioniLingua);
                    }
                    _descrizioniLingua = value;
                    this.AddChildrenCollection(_descrizioniLingua);
                    OnPropertyChanged("DescrizioniLingua");
                }
            }
        }

        /// <summary>
        /// Compares the current instance with another object of same type.
        /// </summary>
        /// <returns>A boolean value indicating whether this instance is equal 
        /// to the other instance.</returns>
        public override bool Equals(object obj)
        {
            // The checks run in order and stop at the first failure: the base comparison, then
            // CodCaus, then the base check on added items, then the optional extension.
            bool baseEquals = base.Equals(obj);
            if (!baseEquals) return false;
            // The cast relies on base.Equals returning true only when obj is a CausaleCI.
            CausaleCI other = (CausaleCI)obj;
            // Keys are compared by string value, and two null codes count as equal.
            if (!object.Equals(CodCaus, other.CodCaus)) return false;
            if (!base.CustomEqualityEvaluationForAddedItems(other)) return false;
            // The as cast succeeds only if the runtime type implements ICanExtendEntityEquals.
            // Otherwise equality ends after the base added-items check.
            ICanExtendEntityEquals<CausaleCI> extEquals = this as ICanExtendEntityEquals<CausaleCI>;
            if (extEquals == null) return true;
            return extEquals.ExtendEquals(other);
        }
        
        /// <summary>
        /// Returns the hash code for this instance.
        /// </summary>
        /// <returns>An integer that represents the hash code for this object.</returns>
        public override int GetHashCode()
        {
            // The hash depends only on CodCaus, with 0 for a null code, so any two instances that
            // pass the CodCaus check in Equals share this base hash. For example, two entities
            // both holding code X start from X's string hash.
            int baseHash = CodCaus != null ? CodCaus.GetHashCode() : 0;
            ICanExtendEntityEquals<CausaleCI> extEquals = this as ICanExtendEntityEquals<CausaleCI>;
            if (extEquals == null) return baseHash;
            // The extension hash is XORed in only when the runtime type offers one, mirroring the
            // extra check in Equals.
            return baseHash ^ extEquals.ExtendGetHashCode();
        }
        
        /// <summary>
        /// Determines whether two CausaleCI instances are considered equal.
        /// </summary>
        /// <param name="obj">Left hand side object to compare.</param>
        /// <param name="other">Right hand side object to compare.</param>
        /// <returns>True if instances are considered equal, otherwise false.</returns>
        public static bool operator ==(CausaleCI obj, CausaleCI other)
        {
            // Casting to object compares references directly and avoids calling this operator
            // recursively. A non-null left side delegates to Equals.
            if ((object)obj != null)
                return obj.Equals(other);
            // With a null left side, the result is true only when the right side is also null, so
            // null == null is true and null == entity is false.
            return ((object)other == null);
        }
        
        /// <summary>
        /// Determines whether two CausaleCI instances are not considered equal.
        /// </summary>
        /// <param name="obj">Left hand side object to compare.</param>
        /// <param name="other">Right hand side object to compare.</param>
        /// <returns>True if instances are not considered equal, otherwise false.</returns>
        public static bool operator !=(CausaleCI obj, CausaleCI other)
        {
            // This simply negates the equality operator, so both operators give consistent
            // results, null cases included.
            return !(obj == other);
        }
        
        /// <summary>
        /// Creates a new typed key supporting the same entity type.
        /// </summary>
        /// <returns>An unbound key.</returns>
        public override IEntityKey CreateKey()
        {
            // The parameterless key is built with no owning entity. While EntityOwner stays null,
            // its CodCaus reads and writes the key's own field.
            return new CausaleCI.CausaleCIKey();
        }
        
        /// <summary>
        /// Creates a new typed key supporting the same entity type.
        /// </summary>
        /// <returns>A key bound to the local CurrentEntity.</returns>
        public override IEntityKey CreateKey(IEntity currentEntity)
        {
            // The cast throws an InvalidCastException when currentEntity is another entity type,
            // while a null reference passes through the cast unchanged.
            return new CausaleCI.CausaleCIKey((CausaleCI)currentEntity);
        }
        /// <summary>
        /// Represents a container for a complete key value of a entity.
        /// </summary>
        [DataContract(IsReference = true)]
        public class CausaleCIKey : BaseKey
        {
            /// <summary>
            /// Initializes a new instance of key entity class.
            /// </summary>
            public CausaleCIKey()
                : base()
            {
            }
            
            /// <summary>
            /// Initializes a new instance of key class using supplied entity.
            /// </summary>
            /// <param name="currentEntity">Current entity bound to key class.</param>
            public CausaleCIKey(CausaleCI currentEntity)
                : base(currentEntity)
            {
            }
            
            /// <summary>
            /// The local copy is used for reading only while no owner is bound.
            /// </summary>
            private string _codCaus;
            /// <summary>
            /// Gets or sets codCaus value.
            /// </summary>
            [DataMember]
            public string CodCaus
            {
                get
                {
                    // Once an owner is bound, the getter ignores the local field and returns the
                    // entity's current CodCaus, so the key follows later edits to the entity.
                    if (this.EntityOwner != null)
                        return ((CausaleCI)this.EntityOwner).CodCaus;
                    return _codCaus;
                }
                set
                {
                     // The local field is always written, even when an owner exists. For example,
                     // if the key sets code X and the entity later sets code Y, the key reads Y
                     // while its field still holds X.
                     _codCaus = value;
                    // Writing through the entity's property rather than its field makes the entity
                    // raise its own change notifications for the key update.
                    if (this.EntityOwner != null)
                        ((CausaleCI)this.EntityOwner).CodCaus = value;
                }
            }
            
        }
        
        /// <summary>
        /// These constants give the table name and the column name for each stored property. There
        /// is no entry for IdEntityWithDescriptions or for the two child sets.
        /// </summary>
        public static class DatabaseInformations
        {
            /// <summary>
            /// Every column constant below uses the same prefix as this table name.
            /// </summary>
            public const string TableName = "CI03_CAUSALI";
            
            public const string CauscollrifCi03 = "CI03_CAUSCOLLRIF_CI03";
            public const string CodCaus = "CI03_CODCAUS";
            public const string CodCauscoll = "CI03_CODCAUSCOLL";
            public const string Descr = "CI03_DESCR";
            public const string FlgAutomatico = "CI03_FLGAUTOMATICO";
            public const string FlgCostomanod = "CI03_FLGCOSTOMANOD";
            public const string FlgInvsegno = "CI03_FLGINVSEGNO";
            public const string FlgNumautom = "CI03_FLGNUMAUTOM";
            public const string FlgObblcommessa = "CI03_FLGOBBLCOMMESSA";
            public const string FlgObblcompetenza = "CI03_FLGOBBLCOMPETENZA";
            public const string FlgObblprogetto = "CI03_FLGOBBLPROGETTO";
            public const string FlgRiccommessa = "CI03_FLGRICCOMMESSA";
            public const string FlgRiccompetenza = "CI03_FLGRICCOMPETENZA";
            public const string FlgRicprogetto = "CI03_FLGRICPROGETTO";
            public const string FlgRilprog = "CI03_FLGRILPROG";
            public const string FlgTipomovdaorigine = "CI03_FLGTIPOMOVDAORIGINE";
            public const string IdmediaCg99 = "CI03_IDMEDIA_CG99";
            public const string Idprov = "CI03_IDPROV";
            public const string IndCorrmag = "CI03_INDCORRMAG";
            public const string IndMovcostipers = "CI03_INDMOVCOSTIPERS";
            public const string IndOperazione = "CI03_INDOPERAZIONE";
            public const string IndPropcosto = "CI03_INDPROPCOSTO";
            public const string IndProvcosto = "CI03_INDPROVCOSTO";
            public const string IndQuadratura = "CI03_INDQUADRATURA";
            public const string IndRegoridest = "CI03_INDREGORIDEST";
            public const string IndRegvalqta = "CI03_INDREGVALQTA";
            public const string IndRicclifor = "CI03_INDRICCLIFOR";
            public const string IndStaperCi04 = "CI03_INDSTAPER_CI04";
            public const string IndTipocosric = "CI03_INDTIPOCOSRIC";
            public const string IndTipocostomag = "CI03_INDTIPOCOSTOMAG";
            public const string IndTipomov = "CI03_INDTIPOMOV";
            public const string IndTipomovdati = "CI03_INDTIPOMOVDATI";
            public const string IndTipopsBu01 = "CI03_INDTIPOPS_BU01";
            public const string ModelloCi04 = "CI03_MODELLO_CI04";
            public const string SottotipopsBu01 = "CI03_SOTTOTIPOPS_BU01";
        }
        
        /// <summary>
        /// The property-name constants hold the same strings that the setters pass literally to the
        /// change notifications, so renaming a property means updating both places.
        /// </summary>
        public static class Informations
        {
            /// <summary>
            /// The entity name is the class name, and the set name adds a Set suffix, matching the
            /// pattern of ControlloContoCISet and DescrizioneLinguaCISet.
            /// </summary>
            public const string EntityName = "CausaleCI";
            public const string EntitySetName = "CausaleCISet";
            
            public const string CauscollrifCi03 = "CauscollrifCi03";
            public const string CodCaus = "CodCaus";
            public const string CodCauscoll = "CodCauscoll";
            public const string Descr = "Descr";
            public const string FlgAutomatico = "FlgAutomatico";
            public const string FlgCostomanod = "FlgCostomanod";
            public const string FlgInvsegno = "FlgInvsegno";
            public const string FlgNumautom = "FlgNumautom";
            public const string FlgObblcommessa = "FlgObblcommessa";
            public const string FlgObblcompetenza = "FlgObblcompetenza";
            public const string FlgObblprogetto = "FlgObblprogetto";
            public const string FlgRiccommessa = "FlgRiccommessa";
            public const string FlgRiccompetenza = "FlgRiccompetenza";
            public const string FlgRicprogetto = "FlgRicprogetto";
            public const string FlgRilprog = "FlgRilprog";
            public const string FlgTipomovdaorigine = "FlgTipomovdaorigine";
            /// <summary>
            /// Unlike DatabaseInformations, this class lists IdEntityWithDescriptions, because it
            /// names properties rather than columns.
            /// </summary>
            public const string IdEntityWithDescriptions = "IdEntityWithDescriptions";
            public const string IdmediaCg99 = "IdmediaCg99";
            public const string Idprov = "Idprov";
            public const string IndCorrmag = "IndCorrmag";
            public const string IndMovcostipers = "IndMovcostipers";
            public const string IndOperazione = "IndOperazione";
            public const string IndPropcosto = "IndPropcosto";
            public const string IndProvcosto = "IndProvcosto";
            public const string IndQuadratura = "IndQuadratura";
            public const string IndRegoridest = "IndRegoridest";
            public const string IndRegvalqta = "IndRegvalqta";
            public const string IndRicclifor = "IndRicclifor";
            public const string IndStaperCi04 = "IndStaperCi04";
            public const string IndTipocosric = "IndTipocosric";
            public const string IndTipocostomag = "IndTipocostomag";
            public const string IndTipomov = "IndTipomov";
            public const string IndTipomovdati = "IndTipomovdati";
            public const string IndTipopsBu01 = "IndTipopsBu01";
            public const string ModelloCi04 = "ModelloCi04";
            public const string SottotipopsBu01 = "SottotipopsBu01";

            /// <summary>
            /// The two child sets are listed here by property name, although they have no column
            /// constants.
            /// </summary>
            public const string ControlloContiCollegati = "ControlloContiCollegati";
            public const string DescrizioniLingua = "DescrizioniLingua";
        }
    }
}
