/*
 * Holds one GiacenzaMG record as a serializable entity. Its members are nullable decimal
 * quantities and amounts, mostly in Qta1, Qta2 and Val groups sharing a name prefix, plus
 * one-character to 72-character codes and texts, and the int Indice that alone identifies the
 * record. Every property setter compares the incoming value with the stored one. Only when they
 * differ does it call OnPropertyChanging, assign, then call OnPropertyChanged with a literal name
 * equal to the property's own name and to the matching constant in Informations. The static
 * constructor registers GiacenzaMG_Validations as attribute metadata before any instance exists.
 * Equality, hashing and the nested GiacenzaMGKey all rest on Indice alone, and the key reads and
 * writes Indice through its owning entity whenever one is attached.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;

using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;
using SolraDex.AlyCE.Common.Message;
using SolraDex.AlyCE.Shared.Contracts;
using SolraDex.AlyCE.Protocol.Metadata;
using SolraDex.AlyCE.Common.Global;
using ServiceContract = SolraDex.AlyCE.Shared.Contracts.IDomainDataInfoService;

namespace SolraDex.Alyante.MG_TabelleModulo
{
    #region Entity

    /// <summary>
    /// MetadataType names GiacenzaMG_Validations as the class whose attribute declarations describe
    /// these properties, and the static constructor also registers that link with TypeDescriptor.
    /// DataContract with IsReference set makes the serializer keep object identity, so one instance
    /// referenced twice in a graph is written once and restored as a single shared object.
    /// </summary>
    [MetadataType(typeof(GiacenzaMG_Validations))]
    [DataContract(IsReference = true)]
    public class GiacenzaMG : BaseEntity, IEntityWithTypedKey<GiacenzaMG.GiacenzaMGKey>
    {
        /// <summary>
        /// A static constructor runs once, before the first instance is created or any static
        /// member is touched, so the metadata registration is in place before any GiacenzaMG can be
        /// built or validated.
        /// </summary>
        static GiacenzaMG()
        {
            // AddProviderTransparent attaches the provider to the GiacenzaMG type, so
            // TypeDescriptor lookups such as GetProperties and GetAttributes also return
            // attributes declared on matching members of GiacenzaMG_Validations. Consumers that go
            // through TypeDescriptor would otherwise see only the attributes written directly in
            // this class.
            TypeDescriptor.AddProviderTransparent(
                new AssociatedMetadataTypeTypeDescriptionProvider(typeof(GiacenzaMG), typeof(GiacenzaMG_Validations)), 
                typeof(GiacenzaMG));
        }

        #region POCO Properties

        /// <summary>
        /// The backing field starts as null, so a new GiacenzaMG reports no value here until a
        /// caller or the deserializer assigns one. Every decimal? field in the class shares this
        /// default, and null always stays distinct from 0.
        /// </summary>
        private decimal? _carcLavCliQta1;
        /// <summary>
        /// Qta1 del Carico di lavoro c/lav Cliente.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? CarcLavCliQta1 
        { 
            // The getter returns the stored value exactly as assigned, with no rounding to the 14,
            // 3 arguments declared on the property.
            get { return _carcLavCliQta1; } 
            set 
            {
                // object.Equals boxes both nullable decimals, so assigning null to a null field is
                // silent, while assigning 0 to a null field counts as a change and notifies.
                // Decimal equality ignores trailing zeros: with 2.5 stored, assigning 2.50
                // compares equal, no event fires and the field keeps 2.5.
                if (!object.Equals(value, _carcLavCliQta1))
                {
                    // OnPropertyChanging runs before the assignment, so anything it triggers that
                    // reads this getter still sees the old value.
                    OnPropertyChanging("CarcLavCliQta1");
                    // This setter is the only code that writes the backing field; no other member
                    // of the class assigns it, so the notifications around it cover every change
                    // made through the class.
                    _carcLavCliQta1 = value;
                    // OnPropertyChanged runs after the assignment, so readers see the new value.
                    // The literal must match the property name and its Informations constant
                    // exactly; the pair of calls always uses the same string.
                    OnPropertyChanged("CarcLavCliQta1");
                }
            } 
        }
        /// <summary>
        /// Second quantity of the CarcLavCli group. The class never derives it from CarcLavCliQta1
        /// or the reverse, so the two hold whatever was last assigned to each and can disagree.
        /// </summary>
        private decimal? _carcLavCliQta2;
        /// <summary>
        /// Qta2 del Carico di lavoro c/lav Cliente.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? CarcLavCliQta2 
        { 
            get { return _carcLavCliQta2; } 
            set 
            {
                // Same guard as CarcLavCliQta1: only a change in numeric value or in null state
                // raises the changing and changed pair, so 4 followed by 4.000 notifies once.
                if (!object.Equals(value, _carcLavCliQta2))
                {
                    OnPropertyChanging("CarcLavCliQta2");
                    _carcLavCliQta2 = value;
                    OnPropertyChanged("CarcLavCliQta2");
                }
            } 
        }
        /// <summary>
        /// Val fields carry WellFormedNumber(15, 2), while the Qta fields beside them carry 14, 3.
        /// This amount is stored on its own and is never recomputed from CarcLavCliQta1 or
        /// CarcLavCliQta2.
        /// </summary>
        private decimal? _carcLavCliVal;
        /// <summary>
        /// Importo del Carico di lavoro c/lav Cliente.
        /// </summary>
        [WellFormedNumber(15, 2)]
        [DataMember]
        public decimal? CarcLavCliVal 
        { 
            get { return _carcLavCliVal; } 
            set 
            {
                // For example, with 10.00 stored, assigning 10 is equal and fires nothing; with
                // null stored, assigning 0.00 fires both events and stores 0.00.
                if (!object.Equals(value, _carcLavCliVal))
                {
                    OnPropertyChanging("CarcLavCliVal");
                    _carcLavCliVal = value;
                    OnPropertyChanged("CarcLavCliVal");
                }
            } 
        }
        /// <summary>
        /// The CarcLavFor group mirrors CarcLavCli field for field, with identical attribute
        /// arguments, so code that handles one group handles the other by swapping the name prefix.
        /// </summary>
        private decimal? _carcLavForQta1;
        /// <summary>
        /// Qta1 del Carico di lavoro c/lav Fornitore.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? CarcLavForQta1 
        { 
            get { return _carcLavForQta1; } 
            set 
            {
                // The guard compares against _carcLavForQta1 itself. A setter copied to a new
                // property must rename this field reference, the assignment and both notification
                // strings together.
                if (!object.Equals(value, _carcLavForQta1))
                {
                    OnPropertyChanging("CarcLavForQta1");
                    _carcLavForQta1 = value;
                    OnPropertyChanged("CarcLavForQta1");
                }
            } 
        }
        /// <summary>
        /// Qta2 of the CarcLavFor group; it is held independently of CarcLavForQta1, and nothing in
        /// the class converts one quantity into the other.
        /// </summary>
        private decimal? _carcLavForQta2;
        /// <summary>
        /// Qta2 del Carico di lavoro c/lav Fornitore.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? CarcLavForQta2 
        { 
            get { return _carcLavForQta2; } 
            set 
            {
                if (!object.Equals(value, _carcLavForQta2))
                {
                    OnPropertyChanging("CarcLavForQta2");
                    _carcLavForQta2 = value;
                    OnPropertyChanged("CarcLavForQta2");
                }
            } 
        }
        /// <summary>
        /// Amount of the CarcLavFor group, with 15, 2 like every Val field in the class; setting
        /// the quantities never changes it.
        /// </summary>
        private decimal? _carcLavForVal;
        /// <summary>
        /// Importo del Carico di lavoro c/lav Fornitore.
        /// </summary>
        [WellFormedNumber(15, 2)]
        [DataMember]
        public decimal? CarcLavForVal 
        { 
            get { return _carcLavForVal; } 
            set 
            {
                if (!object.Equals(value, _carcLavForVal))
                {
                    OnPropertyChanging("CarcLavForVal");
                    _carcLavForVal = value;
                    OnPropertyChanged("CarcLavForVal");
                }
            } 
        }
        /// <summary>
        /// The CaresorCli group starts with Caresor rather than Car. Its Informations constants
        /// keep that spelling, so searches or renames by prefix must use it as written.
        /// </summary>
        private decimal? _caresorCliQta1;
        /// <summary>
        /// Qta1 del Carico di resorso da Cliente.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? CaresorCliQta1 
        { 
            get { return _caresorCliQta1; } 
            set 
            {
                if (!object.Equals(value, _caresorCliQta1))
                {
                    OnPropertyChanging("CaresorCliQta1");
                    _caresorCliQta1 = value;
                    OnPropertyChanged("CaresorCliQta1");
                }
            } 
        }
        /// <summary>
        /// Qta2 of the CaresorCli group, stored separately from CaresorCliQta1 with the same 14, 3
        /// arguments.
        /// </summary>
        private decimal? _caresorCliQta2;
        /// <summary>
        /// Qta2 del Carico di resorso da Cliente.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? CaresorCliQta2 
        { 
            get { return _caresorCliQta2; } 
            set 
            {
                if (!object.Equals(value, _caresorCliQta2))
                {
                    OnPropertyChanging("CaresorCliQta2");
                    _caresorCliQta2 = value;
                    OnPropertyChanged("CaresorCliQta2");
                }
            } 
        }
        /// <summary>
        /// Amount of the CaresorCli group; like other Val fields it is independent of the group's
        /// two quantities.
        /// </summary>
        private decimal? _caresorCliVal;
        /// <summary>
        /// Importo del Carico di resorso da Cliente.
        /// </summary>
        [WellFormedNumber(15, 2)]
        [DataMember]
        public decimal? CaresorCliVal 
        { 
            get { return _caresorCliVal; } 
            set 
            {
                if (!object.Equals(value, _caresorCliVal))
                {
                    OnPropertyChanging("CaresorCliVal");
                    _caresorCliVal = value;
                    OnPropertyChanged("CaresorCliVal");
                }
            } 
        }
        /// <summary>
        /// The CarFor group keeps the usual Qta1, Qta2 and Val layout. Its short prefix also begins
        /// CarcLavFor and CaresorCli, so a prefix search for CarFor alone matches only this group.
        /// </summary>
        private decimal? _carForQta1;
        /// <summary>
        /// Qta1 del Carico di reso a Fornitore.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? CarForQta1 
        { 
            get { return _carForQta1; } 
            set 
            {
                if (!object.Equals(value, _carForQta1))
                {
                    OnPropertyChanging("CarForQta1");
                    _carForQta1 = value;
                    OnPropertyChanged("CarForQta1");
                }
            } 
        }
        /// <summary>
        /// Qta2 of the CarFor group; null means unset, while 0 is a stored value and notifies when
        /// it replaces null.
        /// </summary>
        private decimal? _carForQta2;
        /// <summary>
        /// Qta2 del Carico di reso a Fornitore.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? CarForQta2 
        { 
            get { return _carForQta2; } 
            set 
            {
                if (!object.Equals(value, _carForQta2))
                {
                    OnPropertyChanging("CarForQta2");
                    _carForQta2 = value;
                    OnPropertyChanged("CarForQta2");
                }
            } 
        }
        /// <summary>
        /// Amount of the CarFor group, set independently of CarForQta1 and CarForQta2.
        /// </summary>
        private decimal? _carForVal;
        /// <summary>
        /// Importo del Carico di reso a Fornitore.
        /// </summary>
        [WellFormedNumber(15, 2)]
        [DataMember]
        public decimal? CarForVal 
        { 
            get { return _carForVal; } 
            set 
            {
                if (!object.Equals(value, _carForVal))
                {
                    OnPropertyChanging("CarForVal");
                    _carForVal = value;
                    OnPropertyChanged("CarForVal");
                }
            } 
        }
        /// <summary>
        /// The CarGen group is one of several Car groups whose Sca counterparts, here ScaGener, use
        /// a different spelling of the middle part.
        /// </summary>
        private decimal? _carGenQta1;
        /// <summary>
        /// Qta1 del Carico di generico.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? CarGenQta1 
        { 
            get { return _carGenQta1; } 
            set 
            {
                if (!object.Equals(value, _carGenQta1))
                {
                    OnPropertyChanging("CarGenQta1");
                    _carGenQta1 = value;
                    OnPropertyChanged("CarGenQta1");
                }
            } 
        }
        /// <summary>
        /// Qta2 of the CarGen group, never derived from CarGenQta1.
        /// </summary>
        private decimal? _carGenQta2;
        /// <summary>
        /// Qta2 del Carico di generico.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? CarGenQta2 
        { 
            get { return _carGenQta2; } 
            set 
            {
                if (!object.Equals(value, _carGenQta2))
                {
                    OnPropertyChanging("CarGenQta2");
                    _carGenQta2 = value;
                    OnPropertyChanged("CarGenQta2");
                }
            } 
        }
        /// <summary>
        /// Amount of the CarGen group, declared with 15, 2.
        /// </summary>
        private decimal? _carGenVal;
        /// <summary>
        /// Importo del Carico di generico.
        /// </summary>
        [WellFormedNumber(15, 2)]
        [DataMember]
        public decimal? CarGenVal 
        { 
            get { return _carGenVal; } 
            set 
            {
                if (!object.Equals(value, _carGenVal))
                {
                    OnPropertyChanging("CarGenVal");
                    _carGenVal = value;
                    OnPropertyChanged("CarGenVal");
                }
            } 
        }
        /// <summary>
        /// Carico1 and Carico2 have no Val field sharing their prefix, unlike the typed Car groups;
        /// they are plain stored quantities that no code here sums from the other Car fields.
        /// </summary>
        private decimal? _carico1;
        /// <summary>
        /// Qta1 del Carico.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? Carico1 
        { 
            get { return _carico1; } 
            set 
            {
                if (!object.Equals(value, _carico1))
                {
                    OnPropertyChanging("Carico1");
                    _carico1 = value;
                    OnPropertyChanged("Carico1");
                }
            } 
        }
        /// <summary>
        /// Second quantity paired with Carico1. Scarico1 and Scarico2 further down follow the same
        /// two-field shape.
        /// </summary>
        private decimal? _carico2;
        /// <summary>
        /// Qta2 del Carico.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? Carico2 
        { 
            get { return _carico2; } 
            set 
            {
                if (!object.Equals(value, _carico2))
                {
                    OnPropertyChanging("Carico2");
                    _carico2 = value;
                    OnPropertyChanged("Carico2");
                }
            } 
        }
        /// <summary>
        /// The CarLib1 group is followed by a CarLib2 group with the same shape; only the digit in
        /// the prefix separates them.
        /// </summary>
        private decimal? _carLib1Qta1;
        /// <summary>
        /// Qta1 del Carico per liberalizzazione.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? CarLib1Qta1 
        { 
            get { return _carLib1Qta1; } 
            set 
            {
                if (!object.Equals(value, _carLib1Qta1))
                {
                    OnPropertyChanging("CarLib1Qta1");
                    _carLib1Qta1 = value;
                    OnPropertyChanged("CarLib1Qta1");
                }
            } 
        }
        /// <summary>
        /// Qta2 of the CarLib1 group, independent of CarLib1Qta1.
        /// </summary>
        private decimal? _carLib1Qta2;
        /// <summary>
        /// Qta2 del Carico per liberalizzazione.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? CarLib1Qta2 
        { 
            get { return _carLib1Qta2; } 
            set 
            {
                if (!object.Equals(value, _carLib1Qta2))
                {
                    OnPropertyChanging("CarLib1Qta2");
                    _carLib1Qta2 = value;
                    OnPropertyChanged("CarLib1Qta2");
                }
            } 
        }
        /// <summary>
        /// Amount of the CarLib1 group.
        /// </summary>
        private decimal? _carLib1Val;
        /// <summary>
        /// Importo del Carico per liberalizzazione.
        /// </summary>
        [WellFormedNumber(15, 2)]
        [DataMember]
        public decimal? CarLib1Val 
        { 
            get { return _carLib1Val; } 
            set 
            {
                if (!object.Equals(value, _carLib1Val))
                {
                    OnPropertyChanging("CarLib1Val");
                    _carLib1Val = value;
                    OnPropertyChanged("CarLib1Val");
                }
            } 
        }
        /// <summary>
        /// The CarLib2 and ScaLib2 groups share identical summary texts, so only the Car or Sca
        /// prefix in the name tells the two groups apart.
        /// </summary>
        private decimal? _carLib2Qta1;
        /// <summary>
        /// Qta1 Ev.nuovo BRC
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? CarLib2Qta1 
        { 
            get { return _carLib2Qta1; } 
            set 
            {
                if (!object.Equals(value, _carLib2Qta1))
                {
                    OnPropertyChanging("CarLib2Qta1");
                    _carLib2Qta1 = value;
                    OnPropertyChanged("CarLib2Qta1");
                }
            } 
        }
        /// <summary>
        /// Qta2 of the CarLib2 group; the same summary text appears on ScaLib2Qta2.
        /// </summary>
        private decimal? _carLib2Qta2;
        /// <summary>
        /// Qta2 Ev.nuovo BRC
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? CarLib2Qta2 
        { 
            get { return _carLib2Qta2; } 
            set 
            {
                if (!object.Equals(value, _carLib2Qta2))
                {
                    OnPropertyChanging("CarLib2Qta2");
                    _carLib2Qta2 = value;
                    OnPropertyChanged("CarLib2Qta2");
                }
            } 
        }
        /// <summary>
        /// Amount of the CarLib2 group, with 15, 2 like ScaLib2Val.
        /// </summary>
        private decimal? _carLib2Val;
        /// <summary>
        /// Importo Evento nuovo BRC
        /// </summary>
        [WellFormedNumber(15, 2)]
        [DataMember]
        public decimal? CarLib2Val 
        { 
            get { return _carLib2Val; } 
            set 
            {
                if (!object.Equals(value, _carLib2Val))
                {
                    OnPropertyChanging("CarLib2Val");
                    _carLib2Val = value;
                    OnPropertyChanged("CarLib2Val");
                }
            } 
        }
        /// <summary>
        /// The CarOmag group pairs with the ScaOmag group further down; the two are stored
        /// separately and never offset against each other here.
        /// </summary>
        private decimal? _carOmagQta1;
        /// <summary>
        /// Qta1 del Carico per omaggi.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? CarOmagQta1 
        { 
            get { return _carOmagQta1; } 
            set 
            {
                if (!object.Equals(value, _carOmagQta1))
                {
                    OnPropertyChanging("CarOmagQta1");
                    _carOmagQta1 = value;
                    OnPropertyChanged("CarOmagQta1");
                }
            } 
        }
        /// <summary>
        /// Qta2 of the CarOmag group.
        /// </summary>
        private decimal? _carOmagQta2;
        /// <summary>
        /// Qta2 del Carico per omaggi.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? CarOmagQta2 
        { 
            get { return _carOmagQta2; } 
            set 
            {
                if (!object.Equals(value, _carOmagQta2))
                {
                    OnPropertyChanging("CarOmagQta2");
                    _carOmagQta2 = value;
                    OnPropertyChanged("CarOmagQta2");
                }
            } 
        }
        /// <summary>
        /// Amount of the CarOmag group.
        /// </summary>
        private decimal? _carOmagVal;
        /// <summary>
        /// Importo del Carico per omaggi.
        /// </summary>
        [WellFormedNumber(15, 2)]
        [DataMember]
        public decimal? CarOmagVal 
        { 
            get { return _carOmagVal; } 
            set 
            {
                if (!object.Equals(value, _carOmagVal))
                {
                    OnPropertyChanging("CarOmagVal");
                    _carOmagVal = value;
                    OnPropertyChanged("CarOmagVal");
                }
            } 
        }
        /// <summary>
        /// The CarProd group pairs with ScaProd further down under the same layout.
        /// </summary>
        private decimal? _carProdQta1;
        /// <summary>
        /// Qta1 del Carico di produzione.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? CarProdQta1 
        { 
            get { return _carProdQta1; } 
            set 
            {
                if (!object.Equals(value, _carProdQta1))
                {
                    OnPropertyChanging("CarProdQta1");
                    _carProdQta1 = value;
                    OnPropertyChanged("CarProdQta1");
                }
            } 
        }
        /// <summary>
        /// Qta2 of the CarProd group, held apart from CarProdQta1.
        /// </summary>
        private decimal? _carProdQta2;
        /// <summary>
        /// Qta2 del Carico di produzione.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? CarProdQta2 
        { 
            get { return _carProdQta2; } 
            set 
            {
                if (!object.Equals(value, _carProdQta2))
                {
                    OnPropertyChanging("CarProdQta2");
                    _carProdQta2 = value;
                    OnPropertyChanged("CarProdQta2");
                }
            } 
        }
        /// <summary>
        /// Amount of the CarProd group.
        /// </summary>
        private decimal? _carProdVal;
        /// <summary>
        /// Importo del Carico di produzione.
        /// </summary>
        [WellFormedNumber(15, 2)]
        [DataMember]
        public decimal? CarProdVal 
        { 
            get { return _carProdVal; } 
            set 
            {
                if (!object.Equals(value, _carProdVal))
                {
                    OnPropertyChanging("CarProdVal");
                    _carProdVal = value;
                    OnPropertyChanged("CarProdVal");
                }
            } 
        }
        /// <summary>
        /// The CarSost group pairs with ScaSost further down.
        /// </summary>
        private decimal? _carSostQta1;
        /// <summary>
        /// Qta1 del Carico di sostituzione.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? CarSostQta1 
        { 
            get { return _carSostQta1; } 
            set 
            {
                if (!object.Equals(value, _carSostQta1))
                {
                    OnPropertyChanging("CarSostQta1");
                    _carSostQta1 = value;
                    OnPropertyChanged("CarSostQta1");
                }
            } 
        }
        /// <summary>
        /// Qta2 of the CarSost group.
        /// </summary>
        private decimal? _carSostQta2;
        /// <summary>
        /// Qta2 del Carico di sostituzione.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? CarSostQta2 
        { 
            get { return _carSostQta2; } 
            set 
            {
                if (!object.Equals(value, _carSostQta2))
                {
                    OnPropertyChanging("CarSostQta2");
                    _carSostQta2 = value;
                    OnPropertyChanged("CarSostQta2");
                }
            } 
        }
        /// <summary>
        /// Amount of the CarSost group.
        /// </summary>
        private decimal? _carSostVal;
        /// <summary>
        /// Importo del Carico di sostituzione.
        /// </summary>
        [WellFormedNumber(15, 2)]
        [DataMember]
        public decimal? CarSostVal 
        { 
            get { return _carSostVal; } 
            set 
            {
                if (!object.Equals(value, _carSostVal))
                {
                    OnPropertyChanging("CarSostVal");
                    _carSostVal = value;
                    OnPropertyChanged("CarSostVal");
                }
            } 
        }
        /// <summary>
        /// The CarTrasf group pairs with ScaTrasf further down; the class keeps both sides and
        /// computes no net value from them.
        /// </summary>
        private decimal? _carTrasfQta1;
        /// <summary>
        /// Qta1 del Carico per trasferimento.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? CarTrasfQta1 
        { 
            get { return _carTrasfQta1; } 
            set 
            {
                if (!object.Equals(value, _carTrasfQta1))
                {
                    OnPropertyChanging("CarTrasfQta1");
                    _carTrasfQta1 = value;
                    OnPropertyChanged("CarTrasfQta1");
                }
            } 
        }
        /// <summary>
        /// Qta2 of the CarTrasf group.
        /// </summary>
        private decimal? _carTrasfQta2;
        /// <summary>
        /// Qta2 del Carico per trasferimento.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? CarTrasfQta2 
        { 
            get { return _carTrasfQta2; } 
            set 
            {
                if (!object.Equals(value, _carTrasfQta2))
                {
                    OnPropertyChanging("CarTrasfQta2");
                    _carTrasfQta2 = value;
                    OnPropertyChanged("CarTrasfQta2");
                }
            } 
        }
        /// <summary>
        /// Amount of the CarTrasf group; this is the last Car group, after which the costs and
        /// codes begin.
        /// </summary>
        private decimal? _carTrasfVal;
        /// <summary>
        /// Importo del Carico per trasferimento.
        /// </summary>
        [WellFormedNumber(15, 2)]
        [DataMember]
        public decimal? CarTrasfVal 
        { 
            get { return _carTrasfVal; } 
            set 
            {
                if (!object.Equals(value, _carTrasfVal))
                {
                    OnPropertyChanging("CarTrasfVal");
                    _carTrasfVal = value;
                    OnPropertyChanged("CarTrasfVal");
                }
            } 
        }
        /// <summary>
        /// CMGiacIni1 carries 17, 6, the largest scale among the class's numeric attributes. The
        /// same arguments appear only on CMGiacIni2, CostoDiVPR, CostoUn1 and CostoUn2.
        /// </summary>
        private decimal? _cMGiacIni1;
        /// <summary>
        /// Costo medio giacenza iniziale per Un1.
        /// </summary>
        [WellFormedNumber(17, 6)]
        [DataMember]
        public decimal? CMGiacIni1 
        { 
            get { return _cMGiacIni1; } 
            set 
            {
                if (!object.Equals(value, _cMGiacIni1))
                {
                    OnPropertyChanging("CMGiacIni1");
                    _cMGiacIni1 = value;
                    OnPropertyChanged("CMGiacIni1");
                }
            } 
        }
        /// <summary>
        /// Cost counterpart of CMGiacIni1 for the second unit; the two are stored independently and
        /// neither is converted from the other.
        /// </summary>
        private decimal? _cMGiacIni2;
        /// <summary>
        /// Costo medio giacenza iniziale per Un2.
        /// </summary>
        [WellFormedNumber(17, 6)]
        [DataMember]
        public decimal? CMGiacIni2 
        { 
            get { return _cMGiacIni2; } 
            set 
            {
                if (!object.Equals(value, _cMGiacIni2))
                {
                    OnPropertyChanging("CMGiacIni2");
                    _cMGiacIni2 = value;
                    OnPropertyChanged("CMGiacIni2");
                }
            } 
        }
        /// <summary>
        /// The setter stores strings of any length; the limit of 1 exists only as the MaxTextLength
        /// declaration. String comparison in the guard is ordinal and case-sensitive, so changing
        /// "a" to "A" notifies, and null and the empty string count as different values.
        /// </summary>
        private string _codABCAcq;
        /// <summary>
        /// Codice ABC di acquisto.
        /// </summary>
        [MaxTextLength(1)]
        [DataMember]
        public string CodABCAcq 
        { 
            get { return _codABCAcq; } 
            set 
            {
                if (!object.Equals(value, _codABCAcq))
                {
                    OnPropertyChanging("CodABCAcq");
                    _codABCAcq = value;
                    OnPropertyChanged("CodABCAcq");
                }
            } 
        }
        /// <summary>
        /// Same one-character declaration as CodABCAcq; each of the four CodABC codes is held on
        /// its own.
        /// </summary>
        private string _codABCProd;
        /// <summary>
        /// Codice ABC di produzione.
        /// </summary>
        [MaxTextLength(1)]
        [DataMember]
        public string CodABCProd 
        { 
            get { return _codABCProd; } 
            set 
            {
                if (!object.Equals(value, _codABCProd))
                {
                    OnPropertyChanging("CodABCProd");
                    _codABCProd = value;
                    OnPropertyChanged("CodABCProd");
                }
            } 
        }
        /// <summary>
        /// Third CodABC code, also limited to 1 by its attribute only.
        /// </summary>
        private string _codABCRiman;
        /// <summary>
        /// Codice ABC per rimanenze.
        /// </summary>
        [MaxTextLength(1)]
        [DataMember]
        public string CodABCRiman 
        { 
            get { return _codABCRiman; } 
            set 
            {
                if (!object.Equals(value, _codABCRiman))
                {
                    OnPropertyChanging("CodABCRiman");
                    _codABCRiman = value;
                    OnPropertyChanged("CodABCRiman");
                }
            } 
        }
        /// <summary>
        /// Fourth CodABC code; assigning the same text again is silent, because equal strings
        /// compare equal by value.
        /// </summary>
        private string _codABCVend;
        /// <summary>
        /// Codice ABC di vendita.
        /// </summary>
        [MaxTextLength(1)]
        [DataMember]
        public string CodABCVend 
        { 
            get { return _codABCVend; } 
            set 
            {
                if (!object.Equals(value, _codABCVend))
                {
                    OnPropertyChanging("CodABCVend");
                    _codABCVend = value;
                    OnPropertyChanged("CodABCVend");
                }
            } 
        }
        /// <summary>
        /// CodDep allows up to 10 characters by declaration. As a plain property it takes no part
        /// in Equals, GetHashCode or the key, so two rows differing only here still compare equal.
        /// </summary>
        private string _codDep;
        /// <summary>
        /// Codice del deposito.
        /// </summary>
        [MaxTextLength(10)]
        [DataMember]
        public string CodDep 
        { 
            get { return _codDep; } 
            set 
            {
                if (!object.Equals(value, _codDep))
                {
                    OnPropertyChanging("CodDep");
                    _codDep = value;
                    OnPropertyChanged("CodDep");
                }
            } 
        }
        /// <summary>
        /// CodiceArticolo shares the 25-character limit with CodInterno, but the two are
        /// independent properties and neither setter touches the other.
        /// </summary>
        private string _codiceArticolo;
        /// <summary>
        /// Codice interno dell'articolo.
        /// </summary>
        [MaxTextLength(25)]
        [DataMember]
        public string CodiceArticolo 
        { 
            get { return _codiceArticolo; } 
            set 
            {
                if (!object.Equals(value, _codiceArticolo))
                {
                    OnPropertyChanging("CodiceArticolo");
                    _codiceArticolo = value;
                    OnPropertyChanged("CodiceArticolo");
                }
            } 
        }
        /// <summary>
        /// Setting CodiceUbicazione does not refresh DescrizioneUbicazione; the code and its
        /// description are stored separately.
        /// </summary>
        private string _codiceUbicazione;
        /// <summary>
        /// Codice dell'ubicazione.
        /// </summary>
        [MaxTextLength(14)]
        [DataMember]
        public string CodiceUbicazione 
        { 
            get { return _codiceUbicazione; } 
            set 
            {
                if (!object.Equals(value, _codiceUbicazione))
                {
                    OnPropertyChanging("CodiceUbicazione");
                    _codiceUbicazione = value;
                    OnPropertyChanged("CodiceUbicazione");
                }
            } 
        }
        /// <summary>
        /// Same 25-character declaration as CodiceArticolo, with no link between them in this
        /// class.
        /// </summary>
        private string _codInterno;
        /// <summary>
        /// Codice interno.
        /// </summary>
        [MaxTextLength(25)]
        [DataMember]
        public string CodInterno 
        { 
            get { return _codInterno; } 
            set 
            {
                if (!object.Equals(value, _codInterno))
                {
                    OnPropertyChanging("CodInterno");
                    _codInterno = value;
                    OnPropertyChanged("CodInterno");
                }
            } 
        }
        /// <summary>
        /// CostoDiVPR uses the same 17, 6 arguments as the other cost fields and is stored without
        /// reference to CostoUn1 or CostoUn2.
        /// </summary>
        private decimal? _costoDiVPR;
        /// <summary>
        /// Costo Medio in Valuta di riferimento
        /// </summary>
        [WellFormedNumber(17, 6)]
        [DataMember]
        public decimal? CostoDiVPR 
        { 
            get { return _costoDiVPR; } 
            set 
            {
                if (!object.Equals(value, _costoDiVPR))
                {
                    OnPropertyChanging("CostoDiVPR");
                    _costoDiVPR = value;
                    OnPropertyChanged("CostoDiVPR");
                }
            } 
        }
        /// <summary>
        /// CostoUn1 is set directly; no setter here updates it from quantities or amounts.
        /// </summary>
        private decimal? _costoUn1;
        /// <summary>
        /// Costo unitario ultima riga in Us1.
        /// </summary>
        [WellFormedNumber(17, 6)]
        [DataMember]
        public decimal? CostoUn1 
        { 
            get { return _costoUn1; } 
            set 
            {
                if (!object.Equals(value, _costoUn1))
                {
                    OnPropertyChanging("CostoUn1");
                    _costoUn1 = value;
                    OnPropertyChanged("CostoUn1");
                }
            } 
        }
        /// <summary>
        /// Second-unit counterpart of CostoUn1, held independently.
        /// </summary>
        private decimal? _costoUn2;
        /// <summary>
        /// Costo unitario ultima riga in Us2.
        /// </summary>
        [WellFormedNumber(17, 6)]
        [DataMember]
        public decimal? CostoUn2 
        { 
            get { return _costoUn2; } 
            set 
            {
                if (!object.Equals(value, _costoUn2))
                {
                    OnPropertyChanging("CostoUn2");
                    _costoUn2 = value;
                    OnPropertyChanged("CostoUn2");
                }
            } 
        }
        /// <summary>
        /// The Decimali fields hold digit counts as decimal? with 2, 0 rather than int, so null
        /// remains possible; nothing in this class uses them to round or format the quantity,
        /// amount or cost fields.
        /// </summary>
        private decimal? _decimaliColli;
        /// <summary>
        /// Numero di decimali per i Colli.
        /// </summary>
        [WellFormedNumber(2, 0)]
        [DataMember]
        public decimal? DecimaliColli 
        { 
            get { return _decimaliColli; } 
            set 
            {
                if (!object.Equals(value, _decimaliColli))
                {
                    OnPropertyChanging("DecimaliColli");
                    _decimaliColli = value;
                    OnPropertyChanged("DecimaliColli");
                }
            } 
        }
        /// <summary>
        /// Count stored like DecimaliColli; a value such as 2 is only data here and does not change
        /// how ScaVenVal or any other field is held.
        /// </summary>
        private decimal? _decimaliImportiValuta;
        /// <summary>
        /// Numero di decimali per gli importi della valuta.
        /// </summary>
        [WellFormedNumber(2, 0)]
        [DataMember]
        public decimal? DecimaliImportiValuta 
        { 
            get { return _decimaliImportiValuta; } 
            set 
            {
                if (!object.Equals(value, _decimaliImportiValuta))
                {
                    OnPropertyChanging("DecimaliImportiValuta");
                    _decimaliImportiValuta = value;
                    OnPropertyChanged("DecimaliImportiValuta");
                }
            } 
        }
        /// <summary>
        /// Digit count for Qta1 values. Quantity fields keep whatever scale they are assigned,
        /// regardless of this value.
        /// </summary>
        private decimal? _decimaliQta1;
        /// <summary>
        /// Numero di decimali per la Qta1.
        /// </summary>
        [WellFormedNumber(2, 0)]
        [DataMember]
        public decimal? DecimaliQta1 
        { 
            get { return _decimaliQta1; } 
            set 
            {
                if (!object.Equals(value, _decimaliQta1))
                {
                    OnPropertyChanging("DecimaliQta1");
                    _decimaliQta1 = value;
                    OnPropertyChanged("DecimaliQta1");
                }
            } 
        }
        /// <summary>
        /// Digit count for Qta2 values, stored like DecimaliQta1 and not applied by any setter.
        /// </summary>
        private decimal? _decimaliQta2;
        /// <summary>
        /// Numero di decimali per la Qta2.
        /// </summary>
        [WellFormedNumber(2, 0)]
        [DataMember]
        public decimal? DecimaliQta2 
        { 
            get { return _decimaliQta2; } 
            set 
            {
                if (!object.Equals(value, _decimaliQta2))
                {
                    OnPropertyChanging("DecimaliQta2");
                    _decimaliQta2 = value;
                    OnPropertyChanged("DecimaliQta2");
                }
            } 
        }
        /// <summary>
        /// Last of the five Decimali fields, all declared with 2, 0.
        /// </summary>
        private decimal? _decimaliValuta;
        /// <summary>
        /// Numero di decimali per la valuta.
        /// </summary>
        [WellFormedNumber(2, 0)]
        [DataMember]
        public decimal? DecimaliValuta 
        { 
            get { return _decimaliValuta; } 
            set 
            {
                if (!object.Equals(value, _decimaliValuta))
                {
                    OnPropertyChanging("DecimaliValuta");
                    _decimaliValuta = value;
                    OnPropertyChanged("DecimaliValuta");
                }
            } 
        }
        /// <summary>
        /// Descart and DescCosto both allow 72 characters, the longest text limit in the class;
        /// neither is filled from CodiceArticolo here.
        /// </summary>
        private string _descart;
        /// <summary>
        /// Spec. Tecnica per elab. dati.
        /// </summary>
        [MaxTextLength(72)]
        [DataMember]
        public string Descart 
        { 
            get { return _descart; } 
            set 
            {
                if (!object.Equals(value, _descart))
                {
                    OnPropertyChanging("Descart");
                    _descart = value;
                    OnPropertyChanged("Descart");
                }
            } 
        }
        /// <summary>
        /// Text held independently of Descart, with the same 72-character declaration.
        /// </summary>
        private string _descCosto;
        /// <summary>
        /// Descrzione dell'articolo.
        /// </summary>
        [MaxTextLength(72)]
        [DataMember]
        public string DescCosto 
        { 
            get { return _descCosto; } 
            set 
            {
                if (!object.Equals(value, _descCosto))
                {
                    OnPropertyChanging("DescCosto");
                    _descCosto = value;
                    OnPropertyChanged("DescCosto");
                }
            } 
        }
        /// <summary>
        /// Description texts of this kind mostly allow 30 characters; only DescrizioneGruppoFiscale
        /// allows 40.
        /// </summary>
        private string _descrizioneFamiglia;
        /// <summary>
        /// Descrizione della famiglia di appartenenza.
        /// </summary>
        [MaxTextLength(30)]
        [DataMember]
        public string DescrizioneFamiglia 
        { 
            get { return _descrizioneFamiglia; } 
            set 
            {
                if (!object.Equals(value, _descrizioneFamiglia))
                {
                    OnPropertyChanging("DescrizioneFamiglia");
                    _descrizioneFamiglia = value;
                    OnPropertyChanged("DescrizioneFamiglia");
                }
            } 
        }
        /// <summary>
        /// Description of the Gruppo code, stored separately; changing Gruppo leaves it as it was.
        /// </summary>
        private string _descrizioneGruppo;
        /// <summary>
        /// Descrizione del gruppo di appartenenza.
        /// </summary>
        [MaxTextLength(30)]
        [DataMember]
        public string DescrizioneGruppo 
        { 
            get { return _descrizioneGruppo; } 
            set 
            {
                if (!object.Equals(value, _descrizioneGruppo))
                {
                    OnPropertyChanging("DescrizioneGruppo");
                    _descrizioneGruppo = value;
                    OnPropertyChanged("DescrizioneGruppo");
                }
            } 
        }
        /// <summary>
        /// Only description with a 40-character limit; its code, GruppoFiscale, allows 12.
        /// </summary>
        private string _descrizioneGruppoFiscale;
        /// <summary>
        /// Descrizione del gruppo fiscale.
        /// </summary>
        [MaxTextLength(40)]
        [DataMember]
        public string DescrizioneGruppoFiscale 
        { 
            get { return _descrizioneGruppoFiscale; } 
            set 
            {
                if (!object.Equals(value, _descrizioneGruppoFiscale))
                {
                    OnPropertyChanging("DescrizioneGruppoFiscale");
                    _descrizioneGruppoFiscale = value;
                    OnPropertyChanged("DescrizioneGruppoFiscale");
                }
            } 
        }
        /// <summary>
        /// The four statistical descriptions are numbered 1 to 4, as GruStat1 to GruStat4 are;
        /// setting a code here never changes its description.
        /// </summary>
        private string _descrizioneGruppoStatistico1;
        /// <summary>
        /// Descrizione del Gruppo statistico 1.
        /// </summary>
        [MaxTextLength(30)]
        [DataMember]
        public string DescrizioneGruppoStatistico1 
        { 
            get { return _descrizioneGruppoStatistico1; } 
            set 
            {
                if (!object.Equals(value, _descrizioneGruppoStatistico1))
                {
                    OnPropertyChanging("DescrizioneGruppoStatistico1");
                    _descrizioneGruppoStatistico1 = value;
                    OnPropertyChanged("DescrizioneGruppoStatistico1");
                }
            } 
        }
        /// <summary>
        /// Second statistical description, 30 characters by declaration.
        /// </summary>
        private string _descrizioneGruppoStatistico2;
        /// <summary>
        /// Descrizione del Gruppo statistico 2.
        /// </summary>
        [MaxTextLength(30)]
        [DataMember]
        public string DescrizioneGruppoStatistico2 
        { 
            get { return _descrizioneGruppoStatistico2; } 
            set 
            {
                if (!object.Equals(value, _descrizioneGruppoStatistico2))
                {
                    OnPropertyChanging("DescrizioneGruppoStatistico2");
                    _descrizioneGruppoStatistico2 = value;
                    OnPropertyChanged("DescrizioneGruppoStatistico2");
                }
            } 
        }
        /// <summary>
        /// Third statistical description, 30 characters by declaration.
        /// </summary>
        private string _descrizioneGruppoStatistico3;
        /// <summary>
        /// Descrizione del Gruppo statistico 3.
        /// </summary>
        [MaxTextLength(30)]
        [DataMember]
        public string DescrizioneGruppoStatistico3 
        { 
            get { return _descrizioneGruppoStatistico3; } 
            set 
            {
                if (!object.Equals(value, _descrizioneGruppoStatistico3))
                {
                    OnPropertyChanging("DescrizioneGruppoStatistico3");
                    _descrizioneGruppoStatistico3 = value;
                    OnPropertyChanged("DescrizioneGruppoStatistico3");
                }
            } 
        }
        /// <summary>
        /// Fourth statistical description; its code GruStat4 sits with the other GruStat fields
        /// further down.
        /// </summary>
        private string _descrizioneGruppoStatistico4;
        /// <summary>
        /// Descrizione del Gruppo statistico 4.
        /// </summary>
        [MaxTextLength(30)]
        [DataMember]
        public string DescrizioneGruppoStatistico4 
        { 
            get { return _descrizioneGruppoStatistico4; } 
            set 
            {
                if (!object.Equals(value, _descrizioneGruppoStatistico4))
                {
                    OnPropertyChanging("DescrizioneGruppoStatistico4");
                    _descrizioneGruppoStatistico4 = value;
                    OnPropertyChanged("DescrizioneGruppoStatistico4");
                }
            } 
        }
        /// <summary>
        /// Description of Marca, stored apart from the code.
        /// </summary>
        private string _descrizioneMarca;
        /// <summary>
        /// Descrizione della marca di appartenenza.
        /// </summary>
        [MaxTextLength(30)]
        [DataMember]
        public string DescrizioneMarca 
        { 
            get { return _descrizioneMarca; } 
            set 
            {
                if (!object.Equals(value, _descrizioneMarca))
                {
                    OnPropertyChanging("DescrizioneMarca");
                    _descrizioneMarca = value;
                    OnPropertyChanged("DescrizioneMarca");
                }
            } 
        }
        /// <summary>
        /// Description of SottoFamiglia, stored apart from the code.
        /// </summary>
        private string _descrizioneSottofamiglia;
        /// <summary>
        /// Descrizione della sotto-famiglia di appartenenza.
        /// </summary>
        [MaxTextLength(30)]
        [DataMember]
        public string DescrizioneSottofamiglia 
        { 
            get { return _descrizioneSottofamiglia; } 
            set 
            {
                if (!object.Equals(value, _descrizioneSottofamiglia))
                {
                    OnPropertyChanging("DescrizioneSottofamiglia");
                    _descrizioneSottofamiglia = value;
                    OnPropertyChanged("DescrizioneSottofamiglia");
                }
            } 
        }
        /// <summary>
        /// Description of SottoGruppo, stored apart from the code.
        /// </summary>
        private string _descrizioneSottogruppo;
        /// <summary>
        /// Descrizione del sotto-gruppo di appartenenza.
        /// </summary>
        [MaxTextLength(30)]
        [DataMember]
        public string DescrizioneSottogruppo 
        { 
            get { return _descrizioneSottogruppo; } 
            set 
            {
                if (!object.Equals(value, _descrizioneSottogruppo))
                {
                    OnPropertyChanging("DescrizioneSottogruppo");
                    _descrizioneSottogruppo = value;
                    OnPropertyChanged("DescrizioneSottogruppo");
                }
            } 
        }
        /// <summary>
        /// Description paired with CodiceUbicazione by name only; no setter copies between them.
        /// </summary>
        private string _descrizioneUbicazione;
        /// <summary>
        /// Descrizione dell'Ubicazione.
        /// </summary>
        [MaxTextLength(30)]
        [DataMember]
        public string DescrizioneUbicazione 
        { 
            get { return _descrizioneUbicazione; } 
            set 
            {
                if (!object.Equals(value, _descrizioneUbicazione))
                {
                    OnPropertyChanging("DescrizioneUbicazione");
                    _descrizioneUbicazione = value;
                    OnPropertyChanged("DescrizioneUbicazione");
                }
            } 
        }
        /// <summary>
        /// DittaCorrente has no summary. It is a nullable decimal with 5, 0, notifies like every
        /// other property, and takes no part in equality or the key.
        /// </summary>
        private decimal? _dittaCorrente;
        [WellFormedNumber(5, 0)]
        [DataMember]
        public decimal? DittaCorrente 
        { 
            get { return _dittaCorrente; } 
            set 
            {
                if (!object.Equals(value, _dittaCorrente))
                {
                    OnPropertyChanging("DittaCorrente");
                    _dittaCorrente = value;
                    OnPropertyChanged("DittaCorrente");
                }
            } 
        }
        /// <summary>
        /// DivisorePrezzo takes 0 and null like any other value, and nothing in this class divides
        /// by it, so whatever is assigned is simply stored.
        /// </summary>
        private decimal? _divisorePrezzo;
        /// <summary>
        /// Divisore per il calcolo dell'importo.
        /// </summary>
        [WellFormedNumber(11, 0)]
        [DataMember]
        public decimal? DivisorePrezzo 
        { 
            get { return _divisorePrezzo; } 
            set 
            {
                if (!object.Equals(value, _divisorePrezzo))
                {
                    OnPropertyChanging("DivisorePrezzo");
                    _divisorePrezzo = value;
                    OnPropertyChanged("DivisorePrezzo");
                }
            } 
        }
        /// <summary>
        /// The Encdep group holds Qta1, Qta2 and Val with the standard 14, 3 and 15, 2 arguments;
        /// UscDep further down has the same shape.
        /// </summary>
        private decimal? _encdepQta1;
        /// <summary>
        /// Qta1 del Deposito di partenza dell'Entrati da Rettifiche.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? EncdepQta1 
        { 
            get { return _encdepQta1; } 
            set 
            {
                if (!object.Equals(value, _encdepQta1))
                {
                    OnPropertyChanging("EncdepQta1");
                    _encdepQta1 = value;
                    OnPropertyChanged("EncdepQta1");
                }
            } 
        }
        /// <summary>
        /// Qta2 of the Encdep group.
        /// </summary>
        private decimal? _encdepQta2;
        /// <summary>
        /// Qta2 del Deposito di partenza dell'Entrati da Rettifiche.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? EncdepQta2 
        { 
            get { return _encdepQta2; } 
            set 
            {
                if (!object.Equals(value, _encdepQta2))
                {
                    OnPropertyChanging("EncdepQta2");
                    _encdepQta2 = value;
                    OnPropertyChanged("EncdepQta2");
                }
            } 
        }
        /// <summary>
        /// Amount of the Encdep group.
        /// </summary>
        private decimal? _encdepVal;
        /// <summary>
        /// Importo del Deposito di partenza dell'Entrati da Rettifiche.
        /// </summary>
        [WellFormedNumber(15, 2)]
        [DataMember]
        public decimal? EncdepVal 
        { 
            get { return _encdepVal; } 
            set 
            {
                if (!object.Equals(value, _encdepVal))
                {
                    OnPropertyChanging("EncdepVal");
                    _encdepVal = value;
                    OnPropertyChanged("EncdepVal");
                }
            } 
        }
        /// <summary>
        /// Entcvis and UscCVis carry near-identical summaries, so only the prefix separates the two
        /// groups; both are stored independently.
        /// </summary>
        private decimal? _entcvisQta1;
        /// <summary>
        /// Qta1 delle Vendite.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? EntcvisQta1 
        { 
            get { return _entcvisQta1; } 
            set 
            {
                if (!object.Equals(value, _entcvisQta1))
                {
                    OnPropertyChanging("EntcvisQta1");
                    _entcvisQta1 = value;
                    OnPropertyChanged("EntcvisQta1");
                }
            } 
        }
        /// <summary>
        /// Qta2 of the Entcvis group.
        /// </summary>
        private decimal? _entcvisQta2;
        /// <summary>
        /// Qta2 delle Vendite.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? EntcvisQta2 
        { 
            get { return _entcvisQta2; } 
            set 
            {
                if (!object.Equals(value, _entcvisQta2))
                {
                    OnPropertyChanging("EntcvisQta2");
                    _entcvisQta2 = value;
                    OnPropertyChanged("EntcvisQta2");
                }
            } 
        }
        /// <summary>
        /// Amount of the Entcvis group; its summary text matches UscCVisVal's.
        /// </summary>
        private decimal? _entcvisVal;
        /// <summary>
        /// Importo delle Vendite.
        /// </summary>
        [WellFormedNumber(15, 2)]
        [DataMember]
        public decimal? EntcvisVal 
        { 
            get { return _entcvisVal; } 
            set 
            {
                if (!object.Equals(value, _entcvisVal))
                {
                    OnPropertyChanging("EntcvisVal");
                    _entcvisVal = value;
                    OnPropertyChanged("EntcvisVal");
                }
            } 
        }
        /// <summary>
        /// Famiglia allows 4 characters, like Gruppo, SottoFamiglia, SottoGruppo and the GruStat
        /// codes.
        /// </summary>
        private string _famiglia;
        /// <summary>
        /// Codice  della famiglia di appartenenza.
        /// </summary>
        [MaxTextLength(4)]
        [DataMember]
        public string Famiglia 
        { 
            get { return _famiglia; } 
            set 
            {
                if (!object.Equals(value, _famiglia))
                {
                    OnPropertyChanging("Famiglia");
                    _famiglia = value;
                    OnPropertyChanged("Famiglia");
                }
            } 
        }
        /// <summary>
        /// Flag1 has no summary. It is a decimal? with 1, 0 rather than a bool, so null, 0 and any
        /// other digit stay distinct states, and moving from null to 0 raises notifications.
        /// </summary>
        private decimal? _flag1;

        /// <summary>
        /// Flag fields declared with a single digit and no decimals.
        /// </summary>
        [WellFormedNumber(1, 0)]
        [DataMember]
        public decimal? Flag1 
        { 
            get { return _flag1; } 
            set 
            {
                if (!object.Equals(value, _flag1))
                {
                    OnPropertyChanging("Flag1");
                    _flag1 = value;
                    OnPropertyChanged("Flag1");
                }
            } 
        }
        /// <summary>
        /// Flag2 has no summary and the same shape as Flag1; the two are unrelated in code.
        /// </summary>
        private decimal? _flag2;

        /// <summary>
        /// Same single-digit declaration as Flag1.
        /// </summary>
        [WellFormedNumber(1, 0)]
        [DataMember]
        public decimal? Flag2 
        { 
            get { return _flag2; } 
            set 
            {
                if (!object.Equals(value, _flag2))
                {
                    OnPropertyChanging("Flag2");
                    _flag2 = value;
                    OnPropertyChanged("Flag2");
                }
            } 
        }
        /// <summary>
        /// A decimal? flag like Flag1, not a bool; the class reads nothing from it.
        /// </summary>
        private decimal? _flagDettaglioLotti;
        /// <summary>
        /// WARNING:nuovo campo logico Flag Dettaglio Lotti.
        /// </summary>
        [WellFormedNumber(1, 0)]
        [DataMember]
        public decimal? FlagDettaglioLotti 
        { 
            get { return _flagDettaglioLotti; } 
            set 
            {
                if (!object.Equals(value, _flagDettaglioLotti))
                {
                    OnPropertyChanging("FlagDettaglioLotti");
                    _flagDettaglioLotti = value;
                    OnPropertyChanged("FlagDettaglioLotti");
                }
            } 
        }
        /// <summary>
        /// Single-digit flag; its value has no effect on the cost or amount fields within this
        /// class.
        /// </summary>
        private decimal? _flagInventariatoPrezzo0;
        /// <summary>
        /// Flag indica se articolo è stato inventariato con prezzo a 0.
        /// </summary>
        [WellFormedNumber(1, 0)]
        [DataMember]
        public decimal? FlagInventariatoPrezzo0 
        { 
            get { return _flagInventariatoPrezzo0; } 
            set 
            {
                if (!object.Equals(value, _flagInventariatoPrezzo0))
                {
                    OnPropertyChanging("FlagInventariatoPrezzo0");
                    _flagInventariatoPrezzo0 = value;
                    OnPropertyChanged("FlagInventariatoPrezzo0");
                }
            } 
        }
        /// <summary>
        /// Stored flag with 1, 0; no code here sets it from the quantity fields it describes.
        /// </summary>
        private decimal? _flagQuadLotti1;
        /// <summary>
        /// Flag inf.se giacZero e non quadrata gestione lotti.
        /// </summary>
        [WellFormedNumber(1, 0)]
        [DataMember]
        public decimal? FlagQuadLotti1 
        { 
            get { return _flagQuadLotti1; } 
            set 
            {
                if (!object.Equals(value, _flagQuadLotti1))
                {
                    OnPropertyChanging("FlagQuadLotti1");
                    _flagQuadLotti1 = value;
                    OnPropertyChanged("FlagQuadLotti1");
                }
            } 
        }
        /// <summary>
        /// Counterpart of FlagQuadLotti1, set independently.
        /// </summary>
        private decimal? _flagQuadLotti2;
        /// <summary>
        /// Flag inf.se giacTot e non quadrata gestione lotti.
        /// </summary>
        [WellFormedNumber(1, 0)]
        [DataMember]
        public decimal? FlagQuadLotti2 
        { 
            get { return _flagQuadLotti2; } 
            set 
            {
                if (!object.Equals(value, _flagQuadLotti2))
                {
                    OnPropertyChanging("FlagQuadLotti2");
                    _flagQuadLotti2 = value;
                    OnPropertyChanged("FlagQuadLotti2");
                }
            } 
        }
        /// <summary>
        /// GiacVal and ValGiacIni carry matching summaries but are separate fields, so setting one
        /// leaves the other unchanged.
        /// </summary>
        private decimal? _giacVal;
        /// <summary>
        /// Importo della giacenza iniziale.
        /// </summary>
        [WellFormedNumber(15, 2)]
        [DataMember]
        public decimal? GiacVal 
        { 
            get { return _giacVal; } 
            set 
            {
                if (!object.Equals(value, _giacVal))
                {
                    OnPropertyChanging("GiacVal");
                    _giacVal = value;
                    OnPropertyChanged("GiacVal");
                }
            } 
        }
        /// <summary>
        /// Gruppo allows 4 characters.
        /// </summary>
        private string _gruppo;
        /// <summary>
        /// Codice del gruppo di appartenenza.
        /// </summary>
        [MaxTextLength(4)]
        [DataMember]
        public string Gruppo 
        { 
            get { return _gruppo; } 
            set 
            {
                if (!object.Equals(value, _gruppo))
                {
                    OnPropertyChanging("Gruppo");
                    _gruppo = value;
                    OnPropertyChanged("Gruppo");
                }
            } 
        }
        /// <summary>
        /// GruppoFiscale allows 12 characters, wider than the other group codes.
        /// </summary>
        private string _gruppoFiscale;
        /// <summary>
        /// Codice de Gruppo fiscale.
        /// </summary>
        [MaxTextLength(12)]
        [DataMember]
        public string GruppoFiscale 
        { 
            get { return _gruppoFiscale; } 
            set 
            {
                if (!object.Equals(value, _gruppoFiscale))
                {
                    OnPropertyChanging("GruppoFiscale");
                    _gruppoFiscale = value;
                    OnPropertyChanged("GruppoFiscale");
                }
            } 
        }
        /// <summary>
        /// GruStat1 to GruStat4 each allow 4 characters and are stored without reference to their
        /// descriptions.
        /// </summary>
        private string _gruStat1;
        /// <summary>
        /// Gruppo statistico 1.
        /// </summary>
        [MaxTextLength(4)]
        [DataMember]
        public string GruStat1 
        { 
            get { return _gruStat1; } 
            set 
            {
                if (!object.Equals(value, _gruStat1))
                {
                    OnPropertyChanging("GruStat1");
                    _gruStat1 = value;
                    OnPropertyChanged("GruStat1");
                }
            } 
        }
        /// <summary>
        /// Second statistical code.
        /// </summary>
        private string _gruStat2;
        /// <summary>
        /// Gruppo statistico 2.
        /// </summary>
        [MaxTextLength(4)]
        [DataMember]
        public string GruStat2 
        { 
            get { return _gruStat2; } 
            set 
            {
                if (!object.Equals(value, _gruStat2))
                {
                    OnPropertyChanging("GruStat2");
                    _gruStat2 = value;
                    OnPropertyChanged("GruStat2");
                }
            } 
        }
        /// <summary>
        /// Third statistical code.
        /// </summary>
        private string _gruStat3;
        /// <summary>
        /// Gruppo statistico 3.
        /// </summary>
        [MaxTextLength(4)]
        [DataMember]
        public string GruStat3 
        { 
            get { return _gruStat3; } 
            set 
            {
                if (!object.Equals(value, _gruStat3))
                {
                    OnPropertyChanging("GruStat3");
                    _gruStat3 = value;
                    OnPropertyChanged("GruStat3");
                }
            } 
        }
        /// <summary>
        /// Fourth statistical code, the last of the four.
        /// </summary>
        private string _gruStat4;
        /// <summary>
        /// GruppoStatistico 4.
        /// </summary>
        [MaxTextLength(4)]
        [DataMember]
        public string GruStat4 
        { 
            get { return _gruStat4; } 
            set 
            {
                if (!object.Equals(value, _gruStat4))
                {
                    OnPropertyChanging("GruStat4");
                    _gruStat4 = value;
                    OnPropertyChanged("GruStat4");
                }
            } 
        }
        /// <summary>
        /// IndFittizio is declared with 2, 0, one digit more than the Flag fields, and is stored as
        /// a decimal? that may be null.
        /// </summary>
        private decimal? _indFittizio;
        /// <summary>
        /// Flag che indica se l'articolo è fittizio nel lotto.
        /// </summary>
        [WellFormedNumber(2, 0)]
        [DataMember]
        public decimal? IndFittizio 
        { 
            get { return _indFittizio; } 
            set 
            {
                if (!object.Equals(value, _indFittizio))
                {
                    OnPropertyChanging("IndFittizio");
                    _indFittizio = value;
                    OnPropertyChanged("IndFittizio");
                }
            } 
        }
        /// <summary>
        /// Indice is the only non-nullable numeric field and the only one marked Mandatory; a new
        /// entity holds 0. It alone feeds Equals, GetHashCode and GiacenzaMGKey, so changing it
        /// while the entity sits in a hash-based collection leaves it under its old hash.
        /// </summary>
        private int _indice;
        /// <summary>
        /// Indice progressivo che si ottiene da parametri alm.
        /// </summary>
        [Mandatory]
        [WellFormedNumber(10, 0)]
        [DataMember]
        public int Indice 
        { 
            get { return _indice; } 
            set 
            {
                // For an int the guard compares values, so assigning 7 over 7 is silent; the key's
                // setter relies on this, writing through to the entity without duplicate events.
                if (!object.Equals(value, _indice))
                {
                    OnPropertyChanging("Indice");
                    _indice = value;
                    OnPropertyChanged("Indice");
                }
            } 
        }
        /// <summary>
        /// Marca allows 12 characters, like GruppoFiscale.
        /// </summary>
        private string _marca;
        /// <summary>
        /// Codice della marca di appartenenza.
        /// </summary>
        [MaxTextLength(12)]
        [DataMember]
        public string Marca 
        { 
            get { return _marca; } 
            set 
            {
                if (!object.Equals(value, _marca))
                {
                    OnPropertyChanging("Marca");
                    _marca = value;
                    OnPropertyChanged("Marca");
                }
            } 
        }
        /// <summary>
        /// NumeroListinoElaborato is a whole number up to three digits by declaration, stored as
        /// decimal?.
        /// </summary>
        private decimal? _numeroListinoElaborato;
        /// <summary>
        /// Numero del listino acquisti elaborato.
        /// </summary>
        [WellFormedNumber(3, 0)]
        [DataMember]
        public decimal? NumeroListinoElaborato 
        { 
            get { return _numeroListinoElaborato; } 
            set 
            {
                if (!object.Equals(value, _numeroListinoElaborato))
                {
                    OnPropertyChanging("NumeroListinoElaborato");
                    _numeroListinoElaborato = value;
                    OnPropertyChanged("NumeroListinoElaborato");
                }
            } 
        }
        /// <summary>
        /// The QEncnolo quantities come as a Qta1 and Qta2 pair with no Val field.
        /// </summary>
        private decimal? _qEncnoloQta1;
        /// <summary>
        /// WARNING:quantità 1 in Um1 dell'entrati dalla Cons. in Conto Lav.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? QEncnoloQta1 
        { 
            get { return _qEncnoloQta1; } 
            set 
            {
                if (!object.Equals(value, _qEncnoloQta1))
                {
                    OnPropertyChanging("QEncnoloQta1");
                    _qEncnoloQta1 = value;
                    OnPropertyChanged("QEncnoloQta1");
                }
            } 
        }
        /// <summary>
        /// Second quantity of the QEncnolo pair.
        /// </summary>
        private decimal? _qEncnoloQta2;
        /// <summary>
        /// WARNING:quantità 2 in Um2 dell'entrati dalla Cons. in Conto Lav.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? QEncnoloQta2 
        { 
            get { return _qEncnoloQta2; } 
            set 
            {
                if (!object.Equals(value, _qEncnoloQta2))
                {
                    OnPropertyChanging("QEncnoloQta2");
                    _qEncnoloQta2 = value;
                    OnPropertyChanged("QEncnoloQta2");
                }
            } 
        }
        /// <summary>
        /// The QEntCRip pair pairs by name with QUscCRip further down; both hold only quantities.
        /// </summary>
        private decimal? _qEntCRipQta1;
        /// <summary>
        /// Qta1 dell'Entrati da cons. in Conto Ripristino.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? QEntCRipQta1 
        { 
            get { return _qEntCRipQta1; } 
            set 
            {
                if (!object.Equals(value, _qEntCRipQta1))
                {
                    OnPropertyChanging("QEntCRipQta1");
                    _qEntCRipQta1 = value;
                    OnPropertyChanged("QEntCRipQta1");
                }
            } 
        }
        /// <summary>
        /// Second quantity of the QEntCRip pair.
        /// </summary>
        private decimal? _qEntCRipQta2;
        /// <summary>
        /// Qta2 dell'Entrati da cons. in Conto Ripristino.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? QEntCRipQta2 
        { 
            get { return _qEntCRipQta2; } 
            set 
            {
                if (!object.Equals(value, _qEntCRipQta2))
                {
                    OnPropertyChanging("QEntCRipQta2");
                    _qEntCRipQta2 = value;
                    OnPropertyChanged("QEntCRipQta2");
                }
            } 
        }
        /// <summary>
        /// QGiacAtt1 starts a run of QGiac pairs: Att, Bloc, Eff, Fis, Int and XXX. Each is stored
        /// as assigned; no setter derives one pair from the others or from the Car and Sca totals.
        /// </summary>
        private decimal? _qGiacAtt1;
        /// <summary>
        /// Qta1 della giacenza attiva.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? QGiacAtt1 
        { 
            get { return _qGiacAtt1; } 
            set 
            {
                if (!object.Equals(value, _qGiacAtt1))
                {
                    OnPropertyChanging("QGiacAtt1");
                    _qGiacAtt1 = value;
                    OnPropertyChanged("QGiacAtt1");
                }
            } 
        }
        /// <summary>
        /// Second quantity of the QGiacAtt pair.
        /// </summary>
        private decimal? _qGiacAtt2;
        /// <summary>
        /// Qta2 della giacenza attiva.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? QGiacAtt2 
        { 
            get { return _qGiacAtt2; } 
            set 
            {
                if (!object.Equals(value, _qGiacAtt2))
                {
                    OnPropertyChanging("QGiacAtt2");
                    _qGiacAtt2 = value;
                    OnPropertyChanged("QGiacAtt2");
                }
            } 
        }
        /// <summary>
        /// QGiacBloc pair; it does not reduce QGiacAtt1 or QGiacEff1 here.
        /// </summary>
        private decimal? _qGiacBloc1;
        /// <summary>
        /// Qta1 della giacenza bloccata.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? QGiacBloc1 
        { 
            get { return _qGiacBloc1; } 
            set 
            {
                if (!object.Equals(value, _qGiacBloc1))
                {
                    OnPropertyChanging("QGiacBloc1");
                    _qGiacBloc1 = value;
                    OnPropertyChanged("QGiacBloc1");
                }
            } 
        }
        /// <summary>
        /// Second quantity of the QGiacBloc pair.
        /// </summary>
        private decimal? _qGiacBloc2;
        /// <summary>
        /// Qta2 della giacenza bloccata.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? QGiacBloc2 
        { 
            get { return _qGiacBloc2; } 
            set 
            {
                if (!object.Equals(value, _qGiacBloc2))
                {
                    OnPropertyChanging("QGiacBloc2");
                    _qGiacBloc2 = value;
                    OnPropertyChanged("QGiacBloc2");
                }
            } 
        }
        /// <summary>
        /// QGiacEff pair, held independently of the load and unload fields.
        /// </summary>
        private decimal? _qGiacEff1;
        /// <summary>
        /// Qta1 della giacenza effettiva.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? QGiacEff1 
        { 
            get { return _qGiacEff1; } 
            set 
            {
                if (!object.Equals(value, _qGiacEff1))
                {
                    OnPropertyChanging("QGiacEff1");
                    _qGiacEff1 = value;
                    OnPropertyChanged("QGiacEff1");
                }
            } 
        }
        /// <summary>
        /// Second quantity of the QGiacEff pair.
        /// </summary>
        private decimal? _qGiacEff2;
        /// <summary>
        /// Qta2 della giacenza effettiva.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? QGiacEff2 
        { 
            get { return _qGiacEff2; } 
            set 
            {
                if (!object.Equals(value, _qGiacEff2))
                {
                    OnPropertyChanging("QGiacEff2");
                    _qGiacEff2 = value;
                    OnPropertyChanged("QGiacEff2");
                }
            } 
        }
        /// <summary>
        /// QGiacFis pair, same 14, 3 arguments as the other QGiac fields.
        /// </summary>
        private decimal? _qGiacFis1;
        /// <summary>
        /// Qta1 della giacenza fiscale.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? QGiacFis1 
        { 
            get { return _qGiacFis1; } 
            set 
            {
                if (!object.Equals(value, _qGiacFis1))
                {
                    OnPropertyChanging("QGiacFis1");
                    _qGiacFis1 = value;
                    OnPropertyChanged("QGiacFis1");
                }
            } 
        }
        /// <summary>
        /// Second quantity of the QGiacFis pair.
        /// </summary>
        private decimal? _qGiacFis2;
        /// <summary>
        /// Qta2 della giacenza fiscale.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? QGiacFis2 
        { 
            get { return _qGiacFis2; } 
            set 
            {
                if (!object.Equals(value, _qGiacFis2))
                {
                    OnPropertyChanging("QGiacFis2");
                    _qGiacFis2 = value;
                    OnPropertyChanged("QGiacFis2");
                }
            } 
        }
        /// <summary>
        /// QGiacInt pair.
        /// </summary>
        private decimal? _qGiacInt1;
        /// <summary>
        /// Qta1 della giacenza intermedia.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? QGiacInt1 
        { 
            get { return _qGiacInt1; } 
            set 
            {
                if (!object.Equals(value, _qGiacInt1))
                {
                    OnPropertyChanging("QGiacInt1");
                    _qGiacInt1 = value;
                    OnPropertyChanged("QGiacInt1");
                }
            } 
        }
        /// <summary>
        /// Second quantity of the QGiacInt pair.
        /// </summary>
        private decimal? _qGiacInt2;
        /// <summary>
        /// Qta2 della giacenza intermedia.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? QGiacInt2 
        { 
            get { return _qGiacInt2; } 
            set 
            {
                if (!object.Equals(value, _qGiacInt2))
                {
                    OnPropertyChanging("QGiacInt2");
                    _qGiacInt2 = value;
                    OnPropertyChanged("QGiacInt2");
                }
            } 
        }
        /// <summary>
        /// QGiacXXX pair, named as it stands; it behaves exactly like the other QGiac pairs.
        /// </summary>
        private decimal? _qGiacXXX1;
        /// <summary>
        /// Qta1 della giacenza di xxx.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? QGiacXXX1 
        { 
            get { return _qGiacXXX1; } 
            set 
            {
                if (!object.Equals(value, _qGiacXXX1))
                {
                    OnPropertyChanging("QGiacXXX1");
                    _qGiacXXX1 = value;
                    OnPropertyChanged("QGiacXXX1");
                }
            } 
        }
        /// <summary>
        /// Second quantity of the QGiacXXX pair.
        /// </summary>
        private decimal? _qGiacXXX2;
        /// <summary>
        /// Qta2 della giacenza di xxx.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? QGiacXXX2 
        { 
            get { return _qGiacXXX2; } 
            set 
            {
                if (!object.Equals(value, _qGiacXXX2))
                {
                    OnPropertyChanging("QGiacXXX2");
                    _qGiacXXX2 = value;
                    OnPropertyChanged("QGiacXXX2");
                }
            } 
        }
        /// <summary>
        /// QODFBloc and QODPBloc differ only by the F and P letters in their names; both are plain
        /// stored quantity pairs.
        /// </summary>
        private decimal? _qODFBloc1;
        /// <summary>
        /// Qta1 della Quanttà ordinata dei fornitori bloccata.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? QODFBloc1 
        { 
            get { return _qODFBloc1; } 
            set 
            {
                if (!object.Equals(value, _qODFBloc1))
                {
                    OnPropertyChanging("QODFBloc1");
                    _qODFBloc1 = value;
                    OnPropertyChanged("QODFBloc1");
                }
            } 
        }
        /// <summary>
        /// Second quantity of the QODFBloc pair.
        /// </summary>
        private decimal? _qODFBloc2;
        /// <summary>
        /// Qta2 della Quanttà ordinata dei fornitori bloccata.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? QODFBloc2 
        { 
            get { return _qODFBloc2; } 
            set 
            {
                if (!object.Equals(value, _qODFBloc2))
                {
                    OnPropertyChanging("QODFBloc2");
                    _qODFBloc2 = value;
                    OnPropertyChanged("QODFBloc2");
                }
            } 
        }
        /// <summary>
        /// QODPBloc pair, stored apart from QODFBloc.
        /// </summary>
        private decimal? _qODPBloc1;
        /// <summary>
        /// Qta1 della Quantità ordinata dei produttori(c/lavoro)bloccata.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? QODPBloc1 
        { 
            get { return _qODPBloc1; } 
            set 
            {
                if (!object.Equals(value, _qODPBloc1))
                {
                    OnPropertyChanging("QODPBloc1");
                    _qODPBloc1 = value;
                    OnPropertyChanged("QODPBloc1");
                }
            } 
        }
        /// <summary>
        /// Second quantity of the QODPBloc pair.
        /// </summary>
        private decimal? _qODPBloc2;
        /// <summary>
        /// Qta2 della Quantità ordinata dei produttori(c/lavoro)bloccata.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? QODPBloc2 
        { 
            get { return _qODPBloc2; } 
            set 
            {
                if (!object.Equals(value, _qODPBloc2))
                {
                    OnPropertyChanging("QODPBloc2");
                    _qODPBloc2 = value;
                    OnPropertyChanged("QODPBloc2");
                }
            } 
        }
        /// <summary>
        /// QUscCRip pair, the counterpart by name of QEntCRip; no net quantity is computed from the
        /// two.
        /// </summary>
        private decimal? _qUscCRipQta1;
        /// <summary>
        /// Qta1 dell'Uscito da cons. in Conto Ripristino.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? QUscCRipQta1 
        { 
            get { return _qUscCRipQta1; } 
            set 
            {
                if (!object.Equals(value, _qUscCRipQta1))
                {
                    OnPropertyChanging("QUscCRipQta1");
                    _qUscCRipQta1 = value;
                    OnPropertyChanged("QUscCRipQta1");
                }
            } 
        }
        /// <summary>
        /// Second quantity of the QUscCRip pair.
        /// </summary>
        private decimal? _qUscCRipQta2;
        /// <summary>
        /// Qta2 dell'Uscito da cons. in Conto Ripristino.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? QUscCRipQta2 
        { 
            get { return _qUscCRipQta2; } 
            set 
            {
                if (!object.Equals(value, _qUscCRipQta2))
                {
                    OnPropertyChanging("QUscCRipQta2");
                    _qUscCRipQta2 = value;
                    OnPropertyChanged("QUscCRipQta2");
                }
            } 
        }
        /// <summary>
        /// QUscnolo pair, counterpart by name of QEncnolo.
        /// </summary>
        private decimal? _qUscnoloQta1;
        /// <summary>
        /// WARNING:quantità 1 in Um1 dell'uscito dalla cons. in Conto Lav.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? QUscnoloQta1 
        { 
            get { return _qUscnoloQta1; } 
            set 
            {
                if (!object.Equals(value, _qUscnoloQta1))
                {
                    OnPropertyChanging("QUscnoloQta1");
                    _qUscnoloQta1 = value;
                    OnPropertyChanged("QUscnoloQta1");
                }
            } 
        }
        /// <summary>
        /// Second quantity of the QUscnolo pair.
        /// </summary>
        private decimal? _qUscnoloQta2;
        /// <summary>
        /// WARNING:quantità 2 in Um2 dell'uscito dalla cons. in Conto Lav.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? QUscnoloQta2 
        { 
            get { return _qUscnoloQta2; } 
            set 
            {
                if (!object.Equals(value, _qUscnoloQta2))
                {
                    OnPropertyChanging("QUscnoloQta2");
                    _qUscnoloQta2 = value;
                    OnPropertyChanged("QUscnoloQta2");
                }
            } 
        }
        /// <summary>
        /// The Sca groups mirror the Car groups with Qta1, Qta2 and Val; ScaCLavCli pairs with
        /// CarcLavCli despite the different letter casing in the prefix.
        /// </summary>
        private decimal? _scaCLavCliQta1;
        /// <summary>
        /// Qta1 dello Scarico di Carico di lavoro da Cliente.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? ScaCLavCliQta1 
        { 
            get { return _scaCLavCliQta1; } 
            set 
            {
                if (!object.Equals(value, _scaCLavCliQta1))
                {
                    OnPropertyChanging("ScaCLavCliQta1");
                    _scaCLavCliQta1 = value;
                    OnPropertyChanged("ScaCLavCliQta1");
                }
            } 
        }
        /// <summary>
        /// Qta2 of the ScaCLavCli group.
        /// </summary>
        private decimal? _scaCLavCliQta2;
        /// <summary>
        /// Qta2 dello Scarico di Carico di lavoro da Cliente.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? ScaCLavCliQta2 
        { 
            get { return _scaCLavCliQta2; } 
            set 
            {
                if (!object.Equals(value, _scaCLavCliQta2))
                {
                    OnPropertyChanging("ScaCLavCliQta2");
                    _scaCLavCliQta2 = value;
                    OnPropertyChanged("ScaCLavCliQta2");
                }
            } 
        }
        /// <summary>
        /// Amount of the ScaCLavCli group, 15, 2.
        /// </summary>
        private decimal? _scaCLavCliVal;
        /// <summary>
        /// Importo dello Scarico di Carico di lavoro da Cliente.
        /// </summary>
        [WellFormedNumber(15, 2)]
        [DataMember]
        public decimal? ScaCLavCliVal 
        { 
            get { return _scaCLavCliVal; } 
            set 
            {
                if (!object.Equals(value, _scaCLavCliVal))
                {
                    OnPropertyChanging("ScaCLavCliVal");
                    _scaCLavCliVal = value;
                    OnPropertyChanged("ScaCLavCliVal");
                }
            } 
        }
        /// <summary>
        /// ScaCLavFor pairs with CarcLavFor; both sides are stored and neither offsets the other.
        /// </summary>
        private decimal? _scaCLavForQta1;
        /// <summary>
        /// Qta1 dello Scarico di Carico di lavoro da Fornitore.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? ScaCLavForQta1 
        { 
            get { return _scaCLavForQta1; } 
            set 
            {
                if (!object.Equals(value, _scaCLavForQta1))
                {
                    OnPropertyChanging("ScaCLavForQta1");
                    _scaCLavForQta1 = value;
                    OnPropertyChanged("ScaCLavForQta1");
                }
            } 
        }
        /// <summary>
        /// Qta2 of the ScaCLavFor group.
        /// </summary>
        private decimal? _scaCLavForQta2;
        /// <summary>
        /// Qta2 dello Scarico di Carico di lavoro da Fornitore.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? ScaCLavForQta2 
        { 
            get { return _scaCLavForQta2; } 
            set 
            {
                if (!object.Equals(value, _scaCLavForQta2))
                {
                    OnPropertyChanging("ScaCLavForQta2");
                    _scaCLavForQta2 = value;
                    OnPropertyChanged("ScaCLavForQta2");
                }
            } 
        }
        /// <summary>
        /// Amount of the ScaCLavFor group.
        /// </summary>
        private decimal? _scaCLavForVal;
        /// <summary>
        /// Importo dello Scarico di Carico di lavoro da Fornitore.
        /// </summary>
        [WellFormedNumber(15, 2)]
        [DataMember]
        public decimal? ScaCLavForVal 
        { 
            get { return _scaCLavForVal; } 
            set 
            {
                if (!object.Equals(value, _scaCLavForVal))
                {
                    OnPropertyChanging("ScaCLavForVal");
                    _scaCLavForVal = value;
                    OnPropertyChanged("ScaCLavForVal");
                }
            } 
        }
        /// <summary>
        /// ScaGener pairs with CarGen under a longer prefix, so the two groups cannot be matched by
        /// a plain prefix swap.
        /// </summary>
        private decimal? _scaGenerQta1;
        /// <summary>
        /// Qta1 dello Scaricodi Generico .
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? ScaGenerQta1 
        { 
            get { return _scaGenerQta1; } 
            set 
            {
                if (!object.Equals(value, _scaGenerQta1))
                {
                    OnPropertyChanging("ScaGenerQta1");
                    _scaGenerQta1 = value;
                    OnPropertyChanged("ScaGenerQta1");
                }
            } 
        }
        /// <summary>
        /// Qta2 of the ScaGener group.
        /// </summary>
        private decimal? _scaGenerQta2;
        /// <summary>
        /// Qta2 dello Scaricodi Generico .
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? ScaGenerQta2 
        { 
            get { return _scaGenerQta2; } 
            set 
            {
                if (!object.Equals(value, _scaGenerQta2))
                {
                    OnPropertyChanging("ScaGenerQta2");
                    _scaGenerQta2 = value;
                    OnPropertyChanged("ScaGenerQta2");
                }
            } 
        }
        /// <summary>
        /// Amount of the ScaGener group.
        /// </summary>
        private decimal? _scaGenerVal;
        /// <summary>
        /// Importo dello Scaricodi Generico .
        /// </summary>
        [WellFormedNumber(15, 2)]
        [DataMember]
        public decimal? ScaGenerVal 
        { 
            get { return _scaGenerVal; } 
            set 
            {
                if (!object.Equals(value, _scaGenerVal))
                {
                    OnPropertyChanging("ScaGenerVal");
                    _scaGenerVal = value;
                    OnPropertyChanged("ScaGenerVal");
                }
            } 
        }
        /// <summary>
        /// ScaLib1 pairs with CarLib1.
        /// </summary>
        private decimal? _scaLib1Qta1;
        /// <summary>
        /// Qta1 dello Scarico per liberalizzazione.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? ScaLib1Qta1 
        { 
            get { return _scaLib1Qta1; } 
            set 
            {
                if (!object.Equals(value, _scaLib1Qta1))
                {
                    OnPropertyChanging("ScaLib1Qta1");
                    _scaLib1Qta1 = value;
                    OnPropertyChanged("ScaLib1Qta1");
                }
            } 
        }
        /// <summary>
        /// Qta2 of the ScaLib1 group.
        /// </summary>
        private decimal? _scaLib1Qta2;
        /// <summary>
        /// Qta2 dello Scarico per liberalizzazione.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? ScaLib1Qta2 
        { 
            get { return _scaLib1Qta2; } 
            set 
            {
                if (!object.Equals(value, _scaLib1Qta2))
                {
                    OnPropertyChanging("ScaLib1Qta2");
                    _scaLib1Qta2 = value;
                    OnPropertyChanged("ScaLib1Qta2");
                }
            } 
        }
        /// <summary>
        /// Amount of the ScaLib1 group.
        /// </summary>
        private decimal? _scaLib1Val;
        /// <summary>
        /// Importo dello Scarico per liberalizzazione.
        /// </summary>
        [WellFormedNumber(15, 2)]
        [DataMember]
        public decimal? ScaLib1Val 
        { 
            get { return _scaLib1Val; } 
            set 
            {
                if (!object.Equals(value, _scaLib1Val))
                {
                    OnPropertyChanging("ScaLib1Val");
                    _scaLib1Val = value;
                    OnPropertyChanged("ScaLib1Val");
                }
            } 
        }
        /// <summary>
        /// ScaLib2 shares its summary texts with CarLib2; the Sca prefix is what marks these
        /// fields.
        /// </summary>
        private decimal? _scaLib2Qta1;
        /// <summary>
        /// Qta1 Ev.nuovo BRC
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? ScaLib2Qta1 
        { 
            get { return _scaLib2Qta1; } 
            set 
            {
                if (!object.Equals(value, _scaLib2Qta1))
                {
                    OnPropertyChanging("ScaLib2Qta1");
                    _scaLib2Qta1 = value;
                    OnPropertyChanged("ScaLib2Qta1");
                }
            } 
        }
        /// <summary>
        /// Qta2 of the ScaLib2 group.
        /// </summary>
        private decimal? _scaLib2Qta2;
        /// <summary>
        /// Qta2 Ev.nuovo BRC
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? ScaLib2Qta2 
        { 
            get { return _scaLib2Qta2; } 
            set 
            {
                if (!object.Equals(value, _scaLib2Qta2))
                {
                    OnPropertyChanging("ScaLib2Qta2");
                    _scaLib2Qta2 = value;
                    OnPropertyChanged("ScaLib2Qta2");
                }
            } 
        }
        /// <summary>
        /// Amount of the ScaLib2 group.
        /// </summary>
        private decimal? _scaLib2Val;
        /// <summary>
        /// Importo Evento nuovo BRC
        /// </summary>
        [WellFormedNumber(15, 2)]
        [DataMember]
        public decimal? ScaLib2Val 
        { 
            get { return _scaLib2Val; } 
            set 
            {
                if (!object.Equals(value, _scaLib2Val))
                {
                    OnPropertyChanging("ScaLib2Val");
                    _scaLib2Val = value;
                    OnPropertyChanged("ScaLib2Val");
                }
            } 
        }
        /// <summary>
        /// ScaOmag pairs with CarOmag.
        /// </summary>
        private decimal? _scaOmagQta1;
        /// <summary>
        /// Qta1 dello Scarico per omaggi.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? ScaOmagQta1 
        { 
            get { return _scaOmagQta1; } 
            set 
            {
                if (!object.Equals(value, _scaOmagQta1))
                {
                    OnPropertyChanging("ScaOmagQta1");
                    _scaOmagQta1 = value;
                    OnPropertyChanged("ScaOmagQta1");
                }
            } 
        }
        /// <summary>
        /// Qta2 of the ScaOmag group.
        /// </summary>
        private decimal? _scaOmagQta2;
        /// <summary>
        /// Qta2 dello Scarico per omaggi.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? ScaOmagQta2 
        { 
            get { return _scaOmagQta2; } 
            set 
            {
                if (!object.Equals(value, _scaOmagQta2))
                {
                    OnPropertyChanging("ScaOmagQta2");
                    _scaOmagQta2 = value;
                    OnPropertyChanged("ScaOmagQta2");
                }
            } 
        }
        /// <summary>
        /// Amount of the ScaOmag group.
        /// </summary>
        private decimal? _scaOmagVal;
        /// <summary>
        /// Importo dello Scarico per omaggi.
        /// </summary>
        [WellFormedNumber(15, 2)]
        [DataMember]
        public decimal? ScaOmagVal 
        { 
            get { return _scaOmagVal; } 
            set 
            {
                if (!object.Equals(value, _scaOmagVal))
                {
                    OnPropertyChanging("ScaOmagVal");
                    _scaOmagVal = value;
                    OnPropertyChanged("ScaOmagVal");
                }
            } 
        }
        /// <summary>
        /// ScaProd pairs with CarProd.
        /// </summary>
        private decimal? _scaProdQta1;
        /// <summary>
        /// Qta1 dello Scarico di produzione.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? ScaProdQta1 
        { 
            get { return _scaProdQta1; } 
            set 
            {
                if (!object.Equals(value, _scaProdQta1))
                {
                    OnPropertyChanging("ScaProdQta1");
                    _scaProdQta1 = value;
                    OnPropertyChanged("ScaProdQta1");
                }
            } 
        }
        /// <summary>
        /// Qta2 of the ScaProd group.
        /// </summary>
        private decimal? _scaProdQta2;
        /// <summary>
        /// Qta2 dello Scarico di produzione.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? ScaProdQta2 
        { 
            get { return _scaProdQta2; } 
            set 
            {
                if (!object.Equals(value, _scaProdQta2))
                {
                    OnPropertyChanging("ScaProdQta2");
                    _scaProdQta2 = value;
                    OnPropertyChanged("ScaProdQta2");
                }
            } 
        }
        /// <summary>
        /// Amount of the ScaProd group.
        /// </summary>
        private decimal? _scaProdVal;
        /// <summary>
        /// Importo dello Scarico di produzione.
        /// </summary>
        [WellFormedNumber(15, 2)]
        [DataMember]
        public decimal? ScaProdVal 
        { 
            get { return _scaProdVal; } 
            set 
            {
                if (!object.Equals(value, _scaProdVal))
                {
                    OnPropertyChanging("ScaProdVal");
                    _scaProdVal = value;
                    OnPropertyChanged("ScaProdVal");
                }
            } 
        }
        /// <summary>
        /// ScaResorFor has no load group with exactly the same middle part; CaresorCli and CarFor
        /// are its nearest names.
        /// </summary>
        private decimal? _scaResorForQta1;
        /// <summary>
        /// Qta1 dello Scarico di resoro a fornitore.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? ScaResorForQta1 
        { 
            get { return _scaResorForQta1; } 
            set 
            {
                if (!object.Equals(value, _scaResorForQta1))
                {
                    OnPropertyChanging("ScaResorForQta1");
                    _scaResorForQta1 = value;
                    OnPropertyChanged("ScaResorForQta1");
                }
            } 
        }
        /// <summary>
        /// Qta2 of the ScaResorFor group.
        /// </summary>
        private decimal? _scaResorForQta2;
        /// <summary>
        /// Qta2 dello Scarico di resoro a fornitore.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? ScaResorForQta2 
        { 
            get { return _scaResorForQta2; } 
            set 
            {
                if (!object.Equals(value, _scaResorForQta2))
                {
                    OnPropertyChanging("ScaResorForQta2");
                    _scaResorForQta2 = value;
                    OnPropertyChanged("ScaResorForQta2");
                }
            } 
        }
        /// <summary>
        /// Amount of the ScaResorFor group.
        /// </summary>
        private decimal? _scaResorForVal;
        /// <summary>
        /// Importo dello Scarico di resoro a fornitore.
        /// </summary>
        [WellFormedNumber(15, 2)]
        [DataMember]
        public decimal? ScaResorForVal 
        { 
            get { return _scaResorForVal; } 
            set 
            {
                if (!object.Equals(value, _scaResorForVal))
                {
                    OnPropertyChanging("ScaResorForVal");
                    _scaResorForVal = value;
                    OnPropertyChanged("ScaResorForVal");
                }
            } 
        }
        /// <summary>
        /// Scarico1 and Scarico2 mirror Carico1 and Carico2, with no Val field; no code here sums
        /// the Sca groups into them.
        /// </summary>
        private decimal? _scarico1;
        /// <summary>
        /// Qta1 dello Scarico.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? Scarico1 
        { 
            get { return _scarico1; } 
            set 
            {
                if (!object.Equals(value, _scarico1))
                {
                    OnPropertyChanging("Scarico1");
                    _scarico1 = value;
                    OnPropertyChanged("Scarico1");
                }
            } 
        }
        /// <summary>
        /// Second quantity paired with Scarico1.
        /// </summary>
        private decimal? _scarico2;
        /// <summary>
        /// Qta2 dello Scarico.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? Scarico2 
        { 
            get { return _scarico2; } 
            set 
            {
                if (!object.Equals(value, _scarico2))
                {
                    OnPropertyChanging("Scarico2");
                    _scarico2 = value;
                    OnPropertyChanged("Scarico2");
                }
            } 
        }
        /// <summary>
        /// ScaScart has no Car counterpart among this class's groups.
        /// </summary>
        private decimal? _scaScartQta1;
        /// <summary>
        /// Qta1 dello Scarico di scarto.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? ScaScartQta1 
        { 
            get { return _scaScartQta1; } 
            set 
            {
                if (!object.Equals(value, _scaScartQta1))
                {
                    OnPropertyChanging("ScaScartQta1");
                    _scaScartQta1 = value;
                    OnPropertyChanged("ScaScartQta1");
                }
            } 
        }
        /// <summary>
        /// Qta2 of the ScaScart group.
        /// </summary>
        private decimal? _scaScartQta2;
        /// <summary>
        /// Qta2 dello Scarico di scarto.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? ScaScartQta2 
        { 
            get { return _scaScartQta2; } 
            set 
            {
                if (!object.Equals(value, _scaScartQta2))
                {
                    OnPropertyChanging("ScaScartQta2");
                    _scaScartQta2 = value;
                    OnPropertyChanged("ScaScartQta2");
                }
            } 
        }
        /// <summary>
        /// Amount of the ScaScart group.
        /// </summary>
        private decimal? _scaScartVal;
        /// <summary>
        /// Importo dello Scarico di scarto.
        /// </summary>
        [WellFormedNumber(15, 2)]
        [DataMember]
        public decimal? ScaScartVal 
        { 
            get { return _scaScartVal; } 
            set 
            {
                if (!object.Equals(value, _scaScartVal))
                {
                    OnPropertyChanging("ScaScartVal");
                    _scaScartVal = value;
                    OnPropertyChanged("ScaScartVal");
                }
            } 
        }
        /// <summary>
        /// ScaSost pairs with CarSost.
        /// </summary>
        private decimal? _scaSostQta1;
        /// <summary>
        /// Qta1 dello Scarico di sostituzione.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? ScaSostQta1 
        { 
            get { return _scaSostQta1; } 
            set 
            {
                if (!object.Equals(value, _scaSostQta1))
                {
                    OnPropertyChanging("ScaSostQta1");
                    _scaSostQta1 = value;
                    OnPropertyChanged("ScaSostQta1");
                }
            } 
        }
        /// <summary>
        /// Qta2 of the ScaSost group.
        /// </summary>
        private decimal? _scaSostQta2;
        /// <summary>
        /// Qta2 dello Scarico di sostituzione.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? ScaSostQta2 
        { 
            get { return _scaSostQta2; } 
            set 
            {
                if (!object.Equals(value, _scaSostQta2))
                {
                    OnPropertyChanging("ScaSostQta2");
                    _scaSostQta2 = value;
                    OnPropertyChanged("ScaSostQta2");
                }
            } 
        }
        /// <summary>
        /// Amount of the ScaSost group.
        /// </summary>
        private decimal? _scaSostVal;
        /// <summary>
        /// Importo dello Scarico di sostituzione.
        /// </summary>
        [WellFormedNumber(15, 2)]
        [DataMember]
        public decimal? ScaSostVal 
        { 
            get { return _scaSostVal; } 
            set 
            {
                if (!object.Equals(value, _scaSostVal))
                {
                    OnPropertyChanging("ScaSostVal");
                    _scaSostVal = value;
                    OnPropertyChanged("ScaSostVal");
                }
            } 
        }
        /// <summary>
        /// ScaTrasf pairs with CarTrasf.
        /// </summary>
        private decimal? _scaTrasfQta1;
        /// <summary>
        /// Qta1 dello Scarico per trasferimento.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? ScaTrasfQta1 
        { 
            get { return _scaTrasfQta1; } 
            set 
            {
                if (!object.Equals(value, _scaTrasfQta1))
                {
                    OnPropertyChanging("ScaTrasfQta1");
                    _scaTrasfQta1 = value;
                    OnPropertyChanged("ScaTrasfQta1");
                }
            } 
        }
        /// <summary>
        /// Qta2 of the ScaTrasf group.
        /// </summary>
        private decimal? _scaTrasfQta2;
        /// <summary>
        /// Qta2 dello Scarico per trasferimento.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? ScaTrasfQta2 
        { 
            get { return _scaTrasfQta2; } 
            set 
            {
                if (!object.Equals(value, _scaTrasfQta2))
                {
                    OnPropertyChanging("ScaTrasfQta2");
                    _scaTrasfQta2 = value;
                    OnPropertyChanged("ScaTrasfQta2");
                }
            } 
        }
        /// <summary>
        /// Amount of the ScaTrasf group.
        /// </summary>
        private decimal? _scaTrasfVal;
        /// <summary>
        /// Importo dello Scarico per trasferimento.
        /// </summary>
        [WellFormedNumber(15, 2)]
        [DataMember]
        public decimal? ScaTrasfVal 
        { 
            get { return _scaTrasfVal; } 
            set 
            {
                if (!object.Equals(value, _scaTrasfVal))
                {
                    OnPropertyChanging("ScaTrasfVal");
                    _scaTrasfVal = value;
                    OnPropertyChanged("ScaTrasfVal");
                }
            } 
        }
        /// <summary>
        /// ScaVen has no Car counterpart among this class's groups.
        /// </summary>
        private decimal? _scaVenQta1;
        /// <summary>
        /// Qta1 dello Scarico di vendita.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? ScaVenQta1 
        { 
            get { return _scaVenQta1; } 
            set 
            {
                if (!object.Equals(value, _scaVenQta1))
                {
                    OnPropertyChanging("ScaVenQta1");
                    _scaVenQta1 = value;
                    OnPropertyChanged("ScaVenQta1");
                }
            } 
        }
        /// <summary>
        /// Qta2 of the ScaVen group.
        /// </summary>
        private decimal? _scaVenQta2;
        /// <summary>
        /// Qta2 dello Scarico di vendita.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? ScaVenQta2 
        { 
            get { return _scaVenQta2; } 
            set 
            {
                if (!object.Equals(value, _scaVenQta2))
                {
                    OnPropertyChanging("ScaVenQta2");
                    _scaVenQta2 = value;
                    OnPropertyChanged("ScaVenQta2");
                }
            } 
        }
        /// <summary>
        /// Amount of the ScaVen group, the last Sca field.
        /// </summary>
        private decimal? _scaVenVal;
        /// <summary>
        /// Importo dello Scarico di vendita.
        /// </summary>
        [WellFormedNumber(15, 2)]
        [DataMember]
        public decimal? ScaVenVal 
        { 
            get { return _scaVenVal; } 
            set 
            {
                if (!object.Equals(value, _scaVenVal))
                {
                    OnPropertyChanging("ScaVenVal");
                    _scaVenVal = value;
                    OnPropertyChanged("ScaVenVal");
                }
            } 
        }
        /// <summary>
        /// SiglaElaborata allows 3 characters, the same limit as UM1 and UM2.
        /// </summary>
        private string _siglaElaborata;
        /// <summary>
        /// Sigla elaborata per LIS e CMP
        /// </summary>
        [MaxTextLength(3)]
        [DataMember]
        public string SiglaElaborata 
        { 
            get { return _siglaElaborata; } 
            set 
            {
                if (!object.Equals(value, _siglaElaborata))
                {
                    OnPropertyChanging("SiglaElaborata");
                    _siglaElaborata = value;
                    OnPropertyChanged("SiglaElaborata");
                }
            } 
        }
        /// <summary>
        /// SottoFamiglia allows 4 characters and is stored apart from DescrizioneSottofamiglia;
        /// note the capital F here against the lowercase f in the description's name.
        /// </summary>
        private string _sottoFamiglia;
        /// <summary>
        /// Codice della sotto-famiglia di appartenenza.
        /// </summary>
        [MaxTextLength(4)]
        [DataMember]
        public string SottoFamiglia 
        { 
            get { return _sottoFamiglia; } 
            set 
            {
                if (!object.Equals(value, _sottoFamiglia))
                {
                    OnPropertyChanging("SottoFamiglia");
                    _sottoFamiglia = value;
                    OnPropertyChanged("SottoFamiglia");
                }
            } 
        }
        /// <summary>
        /// SottoGruppo allows 4 characters; its description is DescrizioneSottogruppo, again with
        /// different casing.
        /// </summary>
        private string _sottoGruppo;
        /// <summary>
        /// Codice del sotto-gruppo di appartenenza.
        /// </summary>
        [MaxTextLength(4)]
        [DataMember]
        public string SottoGruppo 
        { 
            get { return _sottoGruppo; } 
            set 
            {
                if (!object.Equals(value, _sottoGruppo))
                {
                    OnPropertyChanging("SottoGruppo");
                    _sottoGruppo = value;
                    OnPropertyChanged("SottoGruppo");
                }
            } 
        }
        /// <summary>
        /// TotCar holds totals as assigned; no setter adds the Car group fields into TotCarQta1,
        /// TotCarQta2 or TotCarVal, so they stay consistent only if callers keep them so.
        /// </summary>
        private decimal? _totCarQta1;
        /// <summary>
        /// Qta1 totale dei carichi.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? TotCarQta1 
        { 
            get { return _totCarQta1; } 
            set 
            {
                if (!object.Equals(value, _totCarQta1))
                {
                    OnPropertyChanging("TotCarQta1");
                    _totCarQta1 = value;
                    OnPropertyChanged("TotCarQta1");
                }
            } 
        }
        /// <summary>
        /// Qta2 total, stored like TotCarQta1.
        /// </summary>
        private decimal? _totCarQta2;
        /// <summary>
        /// Qta2 totale dei carichi.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? TotCarQta2 
        { 
            get { return _totCarQta2; } 
            set 
            {
                if (!object.Equals(value, _totCarQta2))
                {
                    OnPropertyChanging("TotCarQta2");
                    _totCarQta2 = value;
                    OnPropertyChanged("TotCarQta2");
                }
            } 
        }
        /// <summary>
        /// Amount total, stored without summing the Car Val fields.
        /// </summary>
        private decimal? _totCarVal;
        /// <summary>
        /// Importo totale dei carichi.
        /// </summary>
        [WellFormedNumber(15, 2)]
        [DataMember]
        public decimal? TotCarVal 
        { 
            get { return _totCarVal; } 
            set 
            {
                if (!object.Equals(value, _totCarVal))
                {
                    OnPropertyChanging("TotCarVal");
                    _totCarVal = value;
                    OnPropertyChanged("TotCarVal");
                }
            } 
        }
        /// <summary>
        /// TotScar is the unload-side counterpart of TotCar and likewise is never recomputed here.
        /// </summary>
        private decimal? _totScarQta1;
        /// <summary>
        /// Qta1 totale degli scarichi.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? TotScarQta1 
        { 
            get { return _totScarQta1; } 
            set 
            {
                if (!object.Equals(value, _totScarQta1))
                {
                    OnPropertyChanging("TotScarQta1");
                    _totScarQta1 = value;
                    OnPropertyChanged("TotScarQta1");
                }
            } 
        }
        /// <summary>
        /// Qta2 total of the unload side.
        /// </summary>
        private decimal? _totScarQta2;
        /// <summary>
        /// Qta2 totale degli scarichi.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? TotScarQta2 
        { 
            get { return _totScarQta2; } 
            set 
            {
                if (!object.Equals(value, _totScarQta2))
                {
                    OnPropertyChanging("TotScarQta2");
                    _totScarQta2 = value;
                    OnPropertyChanged("TotScarQta2");
                }
            } 
        }
        /// <summary>
        /// Amount total of the unload side.
        /// </summary>
        private decimal? _totScarVal;
        /// <summary>
        /// Importo totale degli scarichi.
        /// </summary>
        [WellFormedNumber(15, 2)]
        [DataMember]
        public decimal? TotScarVal 
        { 
            get { return _totScarVal; } 
            set 
            {
                if (!object.Equals(value, _totScarVal))
                {
                    OnPropertyChanging("TotScarVal");
                    _totScarVal = value;
                    OnPropertyChanged("TotScarVal");
                }
            } 
        }
        /// <summary>
        /// UM1 and UM2 allow 3 characters each; nothing in this class converts Qta1 values into
        /// Qta2 values between the two units.
        /// </summary>
        private string _uM1;
        /// <summary>
        /// Unità di misura 1.
        /// </summary>
        [MaxTextLength(3)]
        [DataMember]
        public string UM1 
        { 
            get { return _uM1; } 
            set 
            {
                if (!object.Equals(value, _uM1))
                {
                    OnPropertyChanging("UM1");
                    _uM1 = value;
                    OnPropertyChanged("UM1");
                }
            } 
        }
        /// <summary>
        /// Second unit code, stored independently of UM1.
        /// </summary>
        private string _uM2;
        /// <summary>
        /// Unità di misura 2.
        /// </summary>
        [MaxTextLength(3)]
        [DataMember]
        public string UM2 
        { 
            get { return _uM2; } 
            set 
            {
                if (!object.Equals(value, _uM2))
                {
                    OnPropertyChanging("UM2");
                    _uM2 = value;
                    OnPropertyChanged("UM2");
                }
            } 
        }
        /// <summary>
        /// The UscCVis group mirrors Entcvis with the same attribute arguments.
        /// </summary>
        private decimal? _uscCVisQta1;
        /// <summary>
        /// Qta1 Vendite.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? UscCVisQta1 
        { 
            get { return _uscCVisQta1; } 
            set 
            {
                if (!object.Equals(value, _uscCVisQta1))
                {
                    OnPropertyChanging("UscCVisQta1");
                    _uscCVisQta1 = value;
                    OnPropertyChanged("UscCVisQta1");
                }
            } 
        }
        /// <summary>
        /// Qta2 of the UscCVis group.
        /// </summary>
        private decimal? _uscCVisQta2;
        /// <summary>
        /// Qta2 Vendite.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? UscCVisQta2 
        { 
            get { return _uscCVisQta2; } 
            set 
            {
                if (!object.Equals(value, _uscCVisQta2))
                {
                    OnPropertyChanging("UscCVisQta2");
                    _uscCVisQta2 = value;
                    OnPropertyChanged("UscCVisQta2");
                }
            } 
        }
        /// <summary>
        /// Amount of the UscCVis group.
        /// </summary>
        private decimal? _uscCVisVal;
        /// <summary>
        /// Importo delle Vendite.
        /// </summary>
        [WellFormedNumber(15, 2)]
        [DataMember]
        public decimal? UscCVisVal 
        { 
            get { return _uscCVisVal; } 
            set 
            {
                if (!object.Equals(value, _uscCVisVal))
                {
                    OnPropertyChanging("UscCVisVal");
                    _uscCVisVal = value;
                    OnPropertyChanged("UscCVisVal");
                }
            } 
        }
        /// <summary>
        /// The UscDep group mirrors Encdep.
        /// </summary>
        private decimal? _uscDepQta1;
        /// <summary>
        /// Qta1 del Deposito di Partenza dell'Uscita da Rettifiche.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? UscDepQta1 
        { 
            get { return _uscDepQta1; } 
            set 
            {
                if (!object.Equals(value, _uscDepQta1))
                {
                    OnPropertyChanging("UscDepQta1");
                    _uscDepQta1 = value;
                    OnPropertyChanged("UscDepQta1");
                }
            } 
        }
        /// <summary>
        /// Qta2 of the UscDep group.
        /// </summary>
        private decimal? _uscDepQta2;
        /// <summary>
        /// Qta2 del Deposito di Partenza dell'Uscita da Rettifiche.
        /// </summary>
        [WellFormedNumber(14, 3)]
        [DataMember]
        public decimal? UscDepQta2 
        { 
            get { return _uscDepQta2; } 
            set 
            {
                if (!object.Equals(value, _uscDepQta2))
                {
                    OnPropertyChanging("UscDepQta2");
                    _uscDepQta2 = value;
                    OnPropertyChanged("UscDepQta2");
                }
            } 
        }
        /// <summary>
        /// Amount of the UscDep group.
        /// </summary>
        private decimal? _uscDepVal;
        /// <summary>
        /// Importo del Deposito di Partenza dell'Uscita da Rettifiche.
        /// </summary>
        [WellFormedNumber(15, 2)]
        [DataMember]
        public decimal? UscDepVal 
        { 
            get { return _uscDepVal; } 
            set 
            {
                if (!object.Equals(value, _uscDepVal))
                {
                    OnPropertyChanging("UscDepVal");
                    _uscDepVal = value;
                    OnPropertyChanged("UscDepVal");
                }
            } 
        }
        /// <summary>
        /// ValCar is a separate amount from TotCarVal; nothing here keeps the two equal.
        /// </summary>
        private decimal? _valCar;
        /// <summary>
        /// Importo dei carichi.
        /// </summary>
        [WellFormedNumber(15, 2)]
        [DataMember]
        public decimal? ValCar 
        { 
            get { return _valCar; } 
            set 
            {
                if (!object.Equals(value, _valCar))
                {
                    OnPropertyChanging("ValCar");
                    _valCar = value;
                    OnPropertyChanged("ValCar");
                }
            } 
        }
        /// <summary>
        /// ValGiacIni matches GiacVal in its summary but is a separate field; setting either never
        /// touches the other.
        /// </summary>
        private decimal? _valGiacIni;
        /// <summary>
        /// Importo della Giacenza inziale.
        /// </summary>
        [WellFormedNumber(15, 2)]
        [DataMember]
        public decimal? ValGiacIni 
        { 
            get { return _valGiacIni; } 
            set 
            {
                if (!object.Equals(value, _valGiacIni))
                {
                    OnPropertyChanging("ValGiacIni");
                    _valGiacIni = value;
                    OnPropertyChanged("ValGiacIni");
                }
            } 
        }
        /// <summary>
        /// ValScar is a separate amount from TotScarVal, with no link between them in this class.
        /// </summary>
        private decimal? _valScar;
        /// <summary>
        /// Importo degli scarichi.
        /// </summary>
        [WellFormedNumber(15, 2)]
        [DataMember]
        public decimal? ValScar 
        { 
            get { return _valScar; } 
            set 
            {
                if (!object.Equals(value, _valScar))
                {
                    OnPropertyChanging("ValScar");
                    _valScar = value;
                    OnPropertyChanged("ValScar");
                }
            } 
        }
        /// <summary>
        /// Variante has no summary; it is a text up to 20 characters by declaration and takes no
        /// part in equality.
        /// </summary>
        private string _variante;
        /// <summary>
        /// Twenty-character limit declared for Variante.
        /// </summary>
        [MaxTextLength(20)]
        [DataMember]
        public string Variante 
        { 
            get { return _variante; } 
            set 
            {
                if (!object.Equals(value, _variante))
                {
                    OnPropertyChanging("Variante");
                    _variante = value;
                    OnPropertyChanged("Variante");
                }
            } 
        }

        #endregion

        #region POCO Helpers

        /// <summary>
        /// Get strong type key of this entity.
        /// </summary>
        new public GiacenzaMGKey CurrentKey
        {
            // The explicit interface cast reaches the key held by the base entity, and the direct
            // cast then throws InvalidCastException if that key is not a GiacenzaMGKey; a null key
            // comes back as null. The new modifier hides the base CurrentKey only when the static
            // type is GiacenzaMG.
            get { return (GiacenzaMGKey)((IEntityWithKey)this).CurrentKey; }
        }

        /// <summary>
        /// Rows compare equal only when base.Equals accepts them, their Indice values match,
        /// CustomEqualityEvaluationForAddedItems agrees and, if this type implements
        /// ICanExtendEntityEquals, ExtendEquals agrees. No quantity, amount or text field is
        /// compared, so two rows with Indice 5 but different ScaVenVal are equal if the remaining
        /// checks pass.
        /// </summary>
        public override bool Equals(object obj)
        {
    	    // The base check comes first, so any object it rejects returns false before the cast
    	    // below can run.
    	    if (!base.Equals(obj)) return false;

            // A direct cast, unlike as, throws on a non-GiacenzaMG object; it is reached only
            // after base.Equals has returned true.
            GiacenzaMG other = (GiacenzaMG)obj;
            // Indice is boxed for object.Equals, so 12 and 12 compare true, while 12 against 13
            // returns false at once without running the later checks.
            if (!object.Equals(this.Indice, other.Indice)) { return false; }

            // Runs only for rows whose Indice already matched, so it can assume that much when
            // deciding.
            if (!CustomEqualityEvaluationForAddedItems(other)) { return false; }

            // as yields null when the type does not implement the interface, and then the
            // extension step is skipped.
            ICanExtendEntityEquals<GiacenzaMG> objExtendEquals = this as ICanExtendEntityEquals<GiacenzaMG>;
            if (objExtendEquals != null)
            {
                // When the extension exists its result decides the outcome outright, including a
                // false after every earlier check passed.
                return objExtendEquals.ExtendEquals(other);
            }
            
    	    // Reached only when no extension is implemented and all earlier checks passed.
    	    return true;
        }

        public override int GetHashCode()
        {
            // Int32.GetHashCode returns the value itself, so Indice 42 gives 42; rows that are
            // equal share Indice and therefore this starting hash.
            int hashCode = this.Indice.GetHashCode();

            ICanExtendEntityEquals<GiacenzaMG> objExtendEquals = this as ICanExtendEntityEquals<GiacenzaMG>;
            if (objExtendEquals != null)
            {
                // XOR folds in the extension's hash: with Indice 42 and an extension hash of 7,
                // 101010 XOR 000111 gives 101101, which is 45.
                hashCode = hashCode ^ objExtendEquals.ExtendGetHashCode();
            }

            // Without an extension, the hash is just Indice, so changing Indice changes the hash.
            return hashCode;
        }

        public static bool operator ==(GiacenzaMG obj, GiacenzaMG other)
        {
            // ReferenceEquals avoids calling this operator again. Two nulls are equal; a null left
            // side against a non-null right side is not equal; any non-null left side defers to
            // Equals.
            return object.ReferenceEquals(obj, null) ? object.ReferenceEquals(other, null) : obj.Equals(other);
        }
        
        public static bool operator !=(GiacenzaMG obj, GiacenzaMG other)
        {
            // Defined as the exact negation of ==, so the two operators never disagree.
            return !(obj == other);
        }

        public override IEntityKey CreateKey()
        {
            // The parameterless key has no owner, so its Indice reads the key's own field, 0 until
            // set.
            return new GiacenzaMGKey();
        }

        public override IEntityKey CreateKey(IEntity currentEntity)
        {
            // The cast throws InvalidCastException for an entity of another type; the base
            // constructor receives the entity, which becomes EntityOwner for the Indice getter and
            // setter.
            return new GiacenzaMGKey((GiacenzaMG)currentEntity);
        }

        /// <summary>
        /// The key carries the same DataContract reference setting as the entity, so a key and its
        /// owner keep their identity when serialized together.
        /// </summary>
        [DataContract(IsReference = true)]
        public class GiacenzaMGKey : BaseKey
        {
            /// <summary>
            /// The key's own copy of Indice: read only when EntityOwner is null, but written on
            /// every set.
            /// </summary>
            private int _indice;

            /// <summary>
            /// Creates a detached key, used by CreateKey() with no entity.
            /// </summary>
            public GiacenzaMGKey()
            {

            }

            /// <summary>
            /// Creates a key bound to an entity through the base constructor, used by
            /// CreateKey(IEntity).
            /// </summary>
            public GiacenzaMGKey(GiacenzaMG currentEntity)
                : base(currentEntity)
            {

            }

	        /// <summary>
	        /// The serialized Indice is whatever the getter returns at that moment, so an attached
	        /// key writes the owner's current Indice rather than _indice.
	        /// </summary>
	        [DataMember]
	        public int Indice
	        {
	            get
	            {
			        // An attached key always reflects the entity, so a later change to the
			        // entity's Indice shows up here without touching the key.
			        if (EntityOwner != null)
			        {
				        // The cast assumes the owner is a GiacenzaMG, which both constructors
				        // above guarantee when they set it.
				        return ((GiacenzaMG)EntityOwner).Indice;
			        }
			        else
			        {
				        // Detached keys fall back to the last value assigned through this setter,
				        // or 0.
				        return this._indice;
			        }
	            }
	            set
	            {
                    // Written before the owner check, so if the key is later detached it keeps the
                    // value last set through it, even though changes made directly on the entity
                    // are not copied back here.
                    this._indice = value;
			        // When attached, the value also goes through the entity's Indice setter, which
			        // raises change notifications only if it differs. For example, with entity
			        // Indice 3, setting the key to 8 updates the entity to 8 and notifies, while
			        // setting 3 again is silent.
			        if (EntityOwner != null)
			        {
				        ((GiacenzaMG)EntityOwner).Indice = value;
			        }
	            }
	        }
        }
      
        #endregion

        #region Infos
        /// <summary>
        /// Informations gathers string constants equal to the entity name, its set name and every
        /// property name. The setters use their own literals rather than these constants, so
        /// renaming a property means changing both places.
        /// </summary>
        public static class Informations
        {
	        /// <summary>
	        /// Equals the class name GiacenzaMG.
	        /// </summary>
	        public const string EntityName = "GiacenzaMG";
	        /// <summary>
	        /// The set name adds Set to the entity name.
	        /// </summary>
	        public const string EntitySetName = "GiacenzaMGSet";
            /// <summary>
            /// Being const, each value is compiled into any code that uses it, so changing one
            /// needs those callers rebuilt to pick up the new text.
            /// </summary>
            public const string CarcLavCliQta1 = "CarcLavCliQta1";
            public const string CarcLavCliQta2 = "CarcLavCliQta2";
            public const string CarcLavCliVal = "CarcLavCliVal";
            public const string CarcLavForQta1 = "CarcLavForQta1";
            public const string CarcLavForQta2 = "CarcLavForQta2";
            public const string CarcLavForVal = "CarcLavForVal";
            public const string CaresorCliQta1 = "CaresorCliQta1";
            public const string CaresorCliQta2 = "CaresorCliQta2";
            public const string CaresorCliVal = "CaresorCliVal";
            public const string CarForQta1 = "CarForQta1";
            public const string CarForQta2 = "CarForQta2";
            public const string CarForVal = "CarForVal";
            public const string CarGenQta1 = "CarGenQta1";
            public const string CarGenQta2 = "CarGenQta2";
            public const string CarGenVal = "CarGenVal";
            /// <summary>
            /// The Carico constants have no Val sibling, matching the two-field shape of Carico1
            /// and Carico2.
            /// </summary>
            public const string Carico1 = "Carico1";
            public const string Carico2 = "Carico2";
            public const string CarLib1Qta1 = "CarLib1Qta1";
            public const string CarLib1Qta2 = "CarLib1Qta2";
            public const string CarLib1Val = "CarLib1Val";
            public const string CarLib2Qta1 = "CarLib2Qta1";
            public const string CarLib2Qta2 = "CarLib2Qta2";
            public const string CarLib2Val = "CarLib2Val";
            public const string CarOmagQta1 = "CarOmagQta1";
            public const string CarOmagQta2 = "CarOmagQta2";
            public const string CarOmagVal = "CarOmagVal";
            public const string CarProdQta1 = "CarProdQta1";
            public const string CarProdQta2 = "CarProdQta2";
            public const string CarProdVal = "CarProdVal";
            public const string CarSostQta1 = "CarSostQta1";
            public const string CarSostQta2 = "CarSostQta2";
            public const string CarSostVal = "CarSostVal";
            public const string CarTrasfQta1 = "CarTrasfQta1";
            public const string CarTrasfQta2 = "CarTrasfQta2";
            public const string CarTrasfVal = "CarTrasfVal";
            /// <summary>
            /// Cost property names with 17, 6 arguments begin here and continue at CostoDiVPR,
            /// CostoUn1 and CostoUn2.
            /// </summary>
            public const string CMGiacIni1 = "CMGiacIni1";
            public const string CMGiacIni2 = "CMGiacIni2";
            /// <summary>
            /// CodABC names follow, matching the four one-character code properties.
            /// </summary>
            public const string CodABCAcq = "CodABCAcq";
            public const string CodABCProd = "CodABCProd";
            public const string CodABCRiman = "CodABCRiman";
            public const string CodABCVend = "CodABCVend";
            /// <summary>
            /// Code names keep the exact casing of their properties, such as CodDep against
            /// CodiceArticolo.
            /// </summary>
            public const string CodDep = "CodDep";
            public const string CodiceArticolo = "CodiceArticolo";
            public const string CodiceUbicazione = "CodiceUbicazione";
            public const string CodInterno = "CodInterno";
            public const string CostoDiVPR = "CostoDiVPR";
            public const string CostoUn1 = "CostoUn1";
            public const string CostoUn2 = "CostoUn2";
            /// <summary>
            /// The five Decimali names match the digit-count properties exactly.
            /// </summary>
            public const string DecimaliColli = "DecimaliColli";
            public const string DecimaliImportiValuta = "DecimaliImportiValuta";
            public const string DecimaliQta1 = "DecimaliQta1";
            public const string DecimaliQta2 = "DecimaliQta2";
            public const string DecimaliValuta = "DecimaliValuta";
            /// <summary>
            /// Descart and DescCosto keep the casing of their properties.
            /// </summary>
            public const string Descart = "Descart";
            public const string DescCosto = "DescCosto";
            public const string DescrizioneFamiglia = "DescrizioneFamiglia";
            public const string DescrizioneGruppo = "DescrizioneGruppo";
            /// <summary>
            /// Description constants are spelled exactly as the properties, including Sottofamiglia
            /// and Sottogruppo in lower case.
            /// </summary>
            public const string DescrizioneGruppoFiscale = "DescrizioneGruppoFiscale";
            public const string DescrizioneGruppoStatistico1 = "DescrizioneGruppoStatistico1";
            public const string DescrizioneGruppoStatistico2 = "DescrizioneGruppoStatistico2";
            public const string DescrizioneGruppoStatistico3 = "DescrizioneGruppoStatistico3";
            public const string DescrizioneGruppoStatistico4 = "DescrizioneGruppoStatistico4";
            public const string DescrizioneMarca = "DescrizioneMarca";
            public const string DescrizioneSottofamiglia = "DescrizioneSottofamiglia";
            public const string DescrizioneSottogruppo = "DescrizioneSottogruppo";
            public const string DescrizioneUbicazione = "DescrizioneUbicazione";
            /// <summary>
            /// DittaCorrente and DivisorePrezzo have constants like every other property, even
            /// though DittaCorrente has no summary.
            /// </summary>
            public const string DittaCorrente = "DittaCorrente";
            public const string DivisorePrezzo = "DivisorePrezzo";
            public const string EncdepQta1 = "EncdepQta1";
            public const string EncdepQta2 = "EncdepQta2";
            public const string EncdepVal = "EncdepVal";
            public const string EntcvisQta1 = "EntcvisQta1";
            public const string EntcvisQta2 = "EntcvisQta2";
            public const string EntcvisVal = "EntcvisVal";
            public const string Famiglia = "Famiglia";
            /// <summary>
            /// Flag constants for the two flags without summaries, followed by the four documented
            /// flags.
            /// </summary>
            public const string Flag1 = "Flag1";
            public const string Flag2 = "Flag2";
            public const string FlagDettaglioLotti = "FlagDettaglioLotti";
            public const string FlagInventariatoPrezzo0 = "FlagInventariatoPrezzo0";
            public const string FlagQuadLotti1 = "FlagQuadLotti1";
            public const string FlagQuadLotti2 = "FlagQuadLotti2";
            public const string GiacVal = "GiacVal";
            public const string Gruppo = "Gruppo";
            public const string GruppoFiscale = "GruppoFiscale";
            public const string GruStat1 = "GruStat1";
            public const string GruStat2 = "GruStat2";
            public const string GruStat3 = "GruStat3";
            public const string GruStat4 = "GruStat4";
            public const string IndFittizio = "IndFittizio";
            /// <summary>
            /// Indice is the name of the only property used in equality and in the key.
            /// </summary>
            public const string Indice = "Indice";
            public const string Marca = "Marca";
            public const string NumeroListinoElaborato = "NumeroListinoElaborato";
            /// <summary>
            /// QEncnolo and QEntCRip names precede the QGiac block, following the alphabetical
            /// order of the properties.
            /// </summary>
            public const string QEncnoloQta1 = "QEncnoloQta1";
            public const string QEncnoloQta2 = "QEncnoloQta2";
            public const string QEntCRipQta1 = "QEntCRipQta1";
            public const string QEntCRipQta2 = "QEntCRipQta2";
            /// <summary>
            /// The QGiac constants keep the XXX name as it stands.
            /// </summary>
            public const string QGiacAtt1 = "QGiacAtt1";
            public const string QGiacAtt2 = "QGiacAtt2";
            public const string QGiacBloc1 = "QGiacBloc1";
            public const string QGiacBloc2 = "QGiacBloc2";
            public const string QGiacEff1 = "QGiacEff1";
            public const string QGiacEff2 = "QGiacEff2";
            public const string QGiacFis1 = "QGiacFis1";
            public const string QGiacFis2 = "QGiacFis2";
            public const string QGiacInt1 = "QGiacInt1";
            public const string QGiacInt2 = "QGiacInt2";
            public const string QGiacXXX1 = "QGiacXXX1";
            public const string QGiacXXX2 = "QGiacXXX2";
            /// <summary>
            /// QODFBloc and QODPBloc names differ only by the F and P letters.
            /// </summary>
            public const string QODFBloc1 = "QODFBloc1";
            public const string QODFBloc2 = "QODFBloc2";
            public const string QODPBloc1 = "QODPBloc1";
            public const string QODPBloc2 = "QODPBloc2";
            public const string QUscCRipQta1 = "QUscCRipQta1";
            public const string QUscCRipQta2 = "QUscCRipQta2";
            public const string QUscnoloQta1 = "QUscnoloQta1";
            public const string QUscnoloQta2 = "QUscnoloQta2";
            /// <summary>
            /// The Sca constants mirror the property block above, including the ScaCLav casing that
            /// differs from CarcLav.
            /// </summary>
            public const string ScaCLavCliQta1 = "ScaCLavCliQta1";
            public const string ScaCLavCliQta2 = "ScaCLavCliQta2";
            public const string ScaCLavCliVal = "ScaCLavCliVal";
            public const string ScaCLavForQta1 = "ScaCLavForQta1";
            public const string ScaCLavForQta2 = "ScaCLavForQta2";
            public const string ScaCLavForVal = "ScaCLavForVal";
            public const string ScaGenerQta1 = "ScaGenerQta1";
            public const string ScaGenerQta2 = "ScaGenerQta2";
            public const string ScaGenerVal = "ScaGenerVal";
            public const string ScaLib1Qta1 = "ScaLib1Qta1";
            public const string ScaLib1Qta2 = "ScaLib1Qta2";
            public const string ScaLib1Val = "ScaLib1Val";
            public const string ScaLib2Qta1 = "ScaLib2Qta1";
            public const string ScaLib2Qta2 = "ScaLib2Qta2";
            public const string ScaLib2Val = "ScaLib2Val";
            public const string ScaOmagQta1 = "ScaOmagQta1";
            public const string ScaOmagQta2 = "ScaOmagQta2";
            public const string ScaOmagVal = "ScaOmagVal";
            public const string ScaProdQta1 = "ScaProdQta1";
            public const string ScaProdQta2 = "ScaProdQta2";
            public const string ScaProdVal = "ScaProdVal";
            public const string ScaResorForQta1 = "ScaResorForQta1";
            public const string ScaResorForQta2 = "ScaResorForQta2";
            public const string ScaResorForVal = "ScaResorForVal";
            /// <summary>
            /// Scarico1 and Scarico2 sit between ScaResorFor and ScaScart in alphabetical order, as
            /// the properties do.
            /// </summary>
            public const string Scarico1 = "Scarico1";
            public const string Scarico2 = "Scarico2";
            public const string ScaScartQta1 = "ScaScartQta1";
            public const string ScaScartQta2 = "ScaScartQta2";
            public const string ScaScartVal = "ScaScartVal";
            public const string ScaSostQta1 = "ScaSostQta1";
            public const string ScaSostQta2 = "ScaSostQta2";
            public const string ScaSostVal = "ScaSostVal";
            public const string ScaTrasfQta1 = "ScaTrasfQta1";
            public const string ScaTrasfQta2 = "ScaTrasfQta2";
            public const string ScaTrasfVal = "ScaTrasfVal";
            public const string ScaVenQta1 = "ScaVenQta1";
            public const string ScaVenQta2 = "ScaVenQta2";
            public const string ScaVenVal = "ScaVenVal";
            /// <summary>
            /// SiglaElaborata, SottoFamiglia and SottoGruppo keep the casing of their properties.
            /// </summary>
            public const string SiglaElaborata = "SiglaElaborata";
            public const string SottoFamiglia = "SottoFamiglia";
            public const string SottoGruppo = "SottoGruppo";
            /// <summary>
            /// The TotCar and TotScar names refer to stored totals that no code in the class
            /// recalculates.
            /// </summary>
            public const string TotCarQta1 = "TotCarQta1";
            public const string TotCarQta2 = "TotCarQta2";
            public const string TotCarVal = "TotCarVal";
            public const string TotScarQta1 = "TotScarQta1";
            public const string TotScarQta2 = "TotScarQta2";
            public const string TotScarVal = "TotScarVal";
            /// <summary>
            /// UM1 and UM2 are upper-case, matching the property names.
            /// </summary>
            public const string UM1 = "UM1";
            public const string UM2 = "UM2";
            /// <summary>
            /// UscCVis and UscDep names mirror Entcvis and Encdep on the other side.
            /// </summary>
            public const string UscCVisQta1 = "UscCVisQta1";
            public const string UscCVisQta2 = "UscCVisQta2";
            public const string UscCVisVal = "UscCVisVal";
            public const string UscDepQta1 = "UscDepQta1";
            public const string UscDepQta2 = "UscDepQta2";
            public const string UscDepVal = "UscDepVal";
            /// <summary>
            /// ValCar, ValGiacIni and ValScar name the stand-alone amount properties.
            /// </summary>
            public const string ValCar = "ValCar";
            public const string ValGiacIni = "ValGiacIni";
            public const string ValScar = "ValScar";
            /// <summary>
            /// Variante closes the list; it is the last property declared in the class as well.
            /// </summary>
            public const string Variante = "Variante";
        }
        #endregion

    } // class 
    #endregion Entity      
} //namespace
