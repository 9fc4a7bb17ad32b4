/*
 * Carries a bundle of values (nullable and plain decimals, nullable dates, and strings holding
 * filters and table and column names) as a data contract that DataContractSerializer writes as XML
 * elements named after the properties. Each public property reads and writes one private field
 * with no checks, so callers may fill it in any order and the object does no work of its own. The
 * constructor seeds a few members with non-zero or non-null defaults, and those defaults exist
 * only on instances built with new. On the wire, only the property names, their spelling and their
 * types matter; the private fields are not part of the contract.
 */
namespace SolraDex.Alyante.MG_TabelleModulo
{
    using System;
    using System.Runtime.Serialization;

    /// <summary>
    /// Name fixes the root element name even if the class is renamed, and Namespace="" puts every
    /// element in no XML namespace, so the other side must send them unqualified. No DataMember
    /// sets Order, so DataContractSerializer writes the members in alphabetical order of their
    /// names. Renaming a property therefore changes both its element name and its position.
    /// </summary>
    [DataContract(Name="RicalcoloGiacenzaParams", Namespace="")]
    public class RicalcoloGiacenzaParams
    {
        /// <summary>
        /// _id backs the Ditta property, and the element on the wire is "Ditta" because DataMember
        /// takes its name from the property, not from the field.
        /// </summary>
        private decimal _id;
        private DateTime? _dataElaborazione;
        /// <summary>
        /// The nullable members can carry an absent value, sent as a nil element and different from
        /// 0. The plain decimals cannot, so an unset one reads as 0 and cannot be told apart from
        /// an explicit 0.
        /// </summary>
        private decimal? _tipoGiacenza;
        private decimal? _tipoCosto;
        private decimal _numeroListino;
        private decimal _costiAScalare;
        private decimal _tipoProgressivi;
        private decimal _anno;
        /// <summary>
        /// String members stay null until assigned. Only TabStatiArticolo and
        /// TabAttributiEstesiArticolo get a value in the constructor.
        /// </summary>
        private string _filtroArticoli;
        private string _filtroDepositi;
        private string _filtroUbicazioni;
        private string _filtroFornitori;
        private string _filtroApplicazioni;
        private string _ordinamento;
        /// <summary>
        /// Of these decimals, the constructor sets ArticoliEffettivi and ArticoliMovimentati to 1
        /// and leaves the other four at 0. Nothing here limits any of them to 0 or 1.
        /// </summary>
        private decimal _articoliEffettivi;
        private decimal _articoliFittiziMateriali;
        private decimal _articoliFittiziImmateriali;
        private decimal _articoliFittiziAssiemidb;
        private decimal _articoliSoggettiInventario;
        private decimal _articoliMovimentati;
        private decimal _articoliNonMovimentati;
        /// <summary>
        /// The first quantity triple starts at 1 each, while the second triple (Quantita2...)
        /// starts at 0. A caller who leaves them untouched therefore sends 1,1,1 for the first
        /// group and 0,0,0 for the second.
        /// </summary>
        private decimal _quantita1MaggioreZero;
        private decimal _quantita1UgualeZero;
        private decimal _quantita1MinoreZero;
        private decimal _quantita2MaggioreZero;
        private decimal _quantita2UgualeZero;
        private decimal _quantita2MinoreZero;
        private decimal _giacenza1Squadrata;
        private decimal _giacenza2Squadrata;
        private decimal _checkDeposito;
        private string _idNotifica;
        private decimal _flagFiltroTab;
        private string _tabFiltroTab;
        /// <summary>
        /// These strings hold column names as free text. No code here checks that they are present,
        /// well formed or consistent with TabFiltroTab.
        /// </summary>
        private string _dbFieldArticoloFiltroTab;
        private string _dbFieldAOpzioneFiltroTab;
        private string _dbFieldDepositoFiltroTab;
        private string _dbFieldTipoCostoFiltroTab;
        private decimal _flagUpdateCostiFiltroTab;
        private string _dbFieldCostoUn1FiltroTab;
        private string _dbFieldDivPrezzoFiltroTab;
        private string _dbFieldCostoDVPRFiltroTab;
        private string _dbFieldDesCostoFiltroTab;
        private string _dbFieldQGiacAtt1FiltroTab;
        private string _dbFieldQGiacAtt2FiltroTab;
        private string _dbFieldQGiacEff1FiltroTab;
        private string _dbFieldQGiacEff2FiltroTab;
        private decimal _flagEscludiGiacProgetti;
        private decimal _filtroProgLotti;
        /// <summary>
        /// DataListino and the other DateTime? members default to null. The date bounds at the end
        /// of the list are independent, so either one can be null on its own.
        /// </summary>
        private DateTime? _dataListino;
        private decimal _qLikViewMode;
        private string _filtroStatiArticolo;
        private string _tabStatiArticolo;
        private string _filtroAttributiEstesiArticolo;
        private string _tabAttributiEstesiArticolo;
        private decimal _flagTabTemp;
        private string _tabElaborazioneIntInv;
        private string _tabElaborazioneLot;
        private decimal _flagValuta;
        /// <summary>
        /// FlagValuta is a plain decimal that defaults to 0, while Cambio and DecimaliCambio are
        /// nullable and default to null. Nothing links them, so a value in one does not fill the
        /// others.
        /// </summary>
        private decimal? _cambio;
        private decimal? _decimaliCambio;
        private DateTime? _filtroDataVarIni;
        private DateTime? _filtroDataVarFin;


        // Default constructor
        public RicalcoloGiacenzaParams()
            : base()
        {
            // DataContractSerializer creates deserialized instances without running this
            // constructor, so these defaults hold only for objects built with new. For example, a
            // received message with no CostiAScalare element leaves it at 0, not 1, and one with
            // no TabStatiArticolo leaves it null.
            _costiAScalare = 1;
            _tipoProgressivi = 1;
            _articoliEffettivi = 1;
            _articoliMovimentati = 1;
            _quantita1MaggioreZero = 1;
            _quantita1UgualeZero = 1;
            _quantita1MinoreZero = 1;
            // FiltroProgLotti starts at 99 rather than 0, so a caller who never sets it sends 99.
            _filtroProgLotti = 99;
            // The two table names are verbatim literals. They are the only strings given defaults,
            // and callers may overwrite them with anything, including null.
            _tabStatiArticolo = @"VS66_FILTROSTATI";
            _tabAttributiEstesiArticolo = @"MG66_ATTRIBESTESI";
        }

        /// <summary>
        /// Every property follows this pattern: the getter returns the field and the setter stores
        /// the value as given, with no range, null or format check. Any value passed in, negative
        /// or null, is kept and serialized unchanged.
        /// </summary>
        [DataMember()]
        public decimal Ditta
        {
            get { return _id; }
            set { _id = value; }
        }
        
        [DataMember()]
        public DateTime? DataElaborazione
        {
            get { return _dataElaborazione; }
            set { _dataElaborazione = value; }
        }
        
        [DataMember()]
        public decimal? TipoGiacenza
        {
            get { return _tipoGiacenza; }
            set { _tipoGiacenza = value; }
        }
        
        [DataMember()]
        public decimal? TipoCosto
        {
            get { return _tipoCosto; }
            set { _tipoCosto = value; }
        }
        
        [DataMember()]
        public decimal NumeroListino
        {
            get { return _numeroListino; }
            set { _numeroListino = value; }
        }
        
        [DataMember()]
        public decimal CostiAScalare
        {
            get { return _costiAScalare; }
            set { _costiAScalare = value; }
        }
        
        [DataMember()]
        public decimal TipoProgressivi
        {
            get { return _tipoProgressivi; }
            set { _tipoProgressivi = value; }
        }
        
        [DataMember()]
        public decimal Anno
        {
            get { return _anno; }
            set { _anno = value; }
        }

        [DataMember()]
        public string FiltroArticoli
        {
            get { return _filtroArticoli; }
            set { _filtroArticoli = value; }
        }

        [DataMember()]
        public string FiltroDepositi
        {
            get { return _filtroDepositi; }
            set { _filtroDepositi = value; }
        }
        
        [DataMember()]
        public string FiltroUbicazioni
        {
            get { return _filtroUbicazioni; }
            set { _filtroUbicazioni = value; }
        }
        
        [DataMember()]
        public string FiltroFornitori
        {
            get { return _filtroFornitori; }
            set { _filtroFornitori = value; }
        }
        
        [DataMember()]
        public string FiltroApplicazioni
        {
            get { return _filtroApplicazioni; }
            set { _filtroApplicazioni = value; }
        }
        
        [DataMember()]
        public string Ordinamento
        {
            get { return _ordinamento; }
            set { _ordinamento = value; }
        }
        
        [DataMember()]
        public decimal ArticoliEffettivi
        {
            get { return _articoliEffettivi; }
            set { _articoliEffettivi = value; }
        }
        
        [DataMember()]
        public decimal ArticoliFittiziMateriali
        {
            get { return _articoliFittiziMateriali; }
            set { _articoliFittiziMateriali = value; }
        }
        
        [DataMember()]
        public decimal ArticoliFittiziImmateriali
        {
            get { return _articoliFittiziImmateriali; }
            set { _articoliFittiziImmateriali = value; }
        }
        
        [DataMember()]
        public decimal ArticoliFittiziAssiemidb
        {
            get { return _articoliFittiziAssiemidb; }
            set { _articoliFittiziAssiemidb = value; }
        }
        
        [DataMember()]
        public decimal ArticoliSoggettiInventario
        {
            get { return _articoliSoggettiInventario; }
            set { _articoliSoggettiInventario = value; }
        }
        
        [DataMember()]
        public decimal ArticoliMovimentati
        {
            get { return _articoliMovimentati; }
            set { _articoliMovimentati = value; }
        }
        
        [DataMember()]
        public decimal ArticoliNonMovimentati
        {
            get { return _articoliNonMovimentati; }
            set { _articoliNonMovimentati = value; }
        }
        
        [DataMember()]
        public decimal Quantita1MaggioreZero
        {
            get { return _quantita1MaggioreZero; }
            set { _quantita1MaggioreZero = value; }
        }
        
        [DataMember()]
        public decimal Quantita1UgualeZero
        {
            get { return _quantita1UgualeZero; }
            set { _quantita1UgualeZero = value; }
        }
        
        [DataMember()]
        public decimal Quantita1MinoreZero
        {
            get { return _quantita1MinoreZero; }
            set { _quantita1MinoreZero = value; }
        }
        
        [DataMember()]
        public decimal Quantita2MaggioreZero
        {
            get { return _quantita2MaggioreZero; }
            set { _quantita2MaggioreZero = value; }
        }
        
        [DataMember()]
        public decimal Quantita2UgualeZero
        {
            get { return _quantita2UgualeZero; }
            set { _quantita2UgualeZero = value; }
        }
        
        [DataMember()]
        public decimal Quantita2MinoreZero
        {
            get { return _quantita2MinoreZero; }
            set { _quantita2MinoreZero = value; }
        }
        
        [DataMember()]
        public decimal Giacenza1Squadrata
        {
            get { return _giacenza1Squadrata; }
            set { _giacenza1Squadrata = value; }
        }
        
        [DataMember()]
        public decimal Giacenza2Squadrata
        {
            get { return _giacenza2Squadrata; }
            set { _giacenza2Squadrata = value; }
        }
        
        [DataMember()]
        public decimal CheckDeposito
        {
            get { return _checkDeposito; }
            set { _checkDeposito = value; }
        }

        /// <summary>
        /// IdNotifica is a free-form string with no default, so it is null unless the caller sets
        /// it.
        /// </summary>
        [DataMember()]
        public string IdNotifica
        {
            get { return _idNotifica; }
            set { _idNotifica = value; }
        }

        [DataMember()]
        public decimal FlagFiltroTab
        {
            get { return _flagFiltroTab; }
            set { _flagFiltroTab = value; }
        }

        [DataMember()]
        public string TabFiltroTab
        {
            get { return _tabFiltroTab; }
            set { _tabFiltroTab = value; }
        }
        
        /// <summary>
        /// Several of these properties end in "Filtrotab" with a lower-case t, while their fields
        /// and some neighbours end in "FiltroTab". The element name follows the property spelling
        /// exactly, so changing the case changes the wire contract.
        /// </summary>
        [DataMember()]
        public string DbFieldArticoloFiltrotab
        {
            get { return _dbFieldArticoloFiltroTab; }
            set { _dbFieldArticoloFiltroTab = value; }
        }
        
        [DataMember()]
        public string DbFieldAOpzioneFiltrotab
        {
            get { return _dbFieldAOpzioneFiltroTab; }
            set { _dbFieldAOpzioneFiltroTab = value; }
        }
        
        [DataMember()]
        public string DbFieldDepositoFiltrotab
        {
            get { return _dbFieldDepositoFiltroTab; }
            set { _dbFieldDepositoFiltroTab = value; }
        }
        
        [DataMember()]
        public string DbFieldTipoCostoFiltrotab
        {
            get { return _dbFieldTipoCostoFiltroTab; }
            set { _dbFieldTipoCostoFiltroTab = value; }
        }
        
        [DataMember()]
        public decimal FlagUpdateCostiFiltrotab
        {
            get { return _flagUpdateCostiFiltroTab; }
            set { _flagUpdateCostiFiltroTab = value; }
        }
        
        [DataMember()]
        public string DbFieldCostoUn1Filtrotab
        {
            get { return _dbFieldCostoUn1FiltroTab; }
            set { _dbFieldCostoUn1FiltroTab = value; }
        }
        
        [DataMember()]
        public string DbFieldDivPrezzoFiltrotab
        {
            get { return _dbFieldDivPrezzoFiltroTab; }
            set { _dbFieldDivPrezzoFiltroTab = value; }
        }
        
        [DataMember()]
        public string DbFieldCostoDVPRFiltrotab
        {
            get { return _dbFieldCostoDVPRFiltroTab; }
            set { _dbFieldCostoDVPRFiltroTab = value; }
        }
        
        [DataMember()]
        public string DbFieldDesCostoFiltrotab
        {
            get { return _dbFieldDesCostoFiltroTab; }
            set { _dbFieldDesCostoFiltroTab = value; }
        }
        
        [DataMember()]
        public string DbFieldQGiacAtt1FiltroTab
        {
            get { return _dbFieldQGiacAtt1FiltroTab; }
            set { _dbFieldQGiacAtt1FiltroTab = value; }
        }
        
        [DataMember()]
        public string DbFieldQGiacAtt2FiltroTab
        {
            get { return _dbFieldQGiacAtt2FiltroTab; }
            set { _dbFieldQGiacAtt2FiltroTab = value; }
        }
        
        [DataMember()]
        public string DbFieldQGiacEff1FiltroTab
        {
            get { return _dbFieldQGiacEff1FiltroTab; }
            set { _dbFieldQGiacEff1FiltroTab = value; }
        }
        
        [DataMember()]
        public string DbFieldQGiacEff2FiltroTab
        {
            get { return _dbFieldQGiacEff2FiltroTab; }
            set { _dbFieldQGiacEff2FiltroTab = value; }
        }
        
        [DataMember()]
        public decimal FlagEscludiGiacProgetti
        {
            get { return _flagEscludiGiacProgetti; }
            set { _flagEscludiGiacProgetti = value; }
        }
        
        /// <summary>
        /// The setter replaces the 99 default as given; assigning 0 does not restore 99.
        /// </summary>
        [DataMember()]
        public decimal FiltroProgLotti
        {
            get { return _filtroProgLotti; }
            set { _filtroProgLotti = value; }
        }
        
        [DataMember()]
        public DateTime? DataListino
        {
            get { return _dataListino; }
            set { _dataListino = value; }
        }
        
        [DataMember()]
        public decimal QLikViewMode
        {
            get { return _qLikViewMode; }
            set { _qLikViewMode = value; }
        }
        
        [DataMember()]
        public string FiltroStatiArticolo
        {
            get { return _filtroStatiArticolo; }
            set { _filtroStatiArticolo = value; }
        }

        [DataMember()]
        public string TabStatiArticolo
        {
            get { return _tabStatiArticolo; }
            set { _tabStatiArticolo = value; }
        }

        [DataMember()]
        public string FiltroAttributiEstesiArticolo
        {
            get { return _filtroAttributiEstesiArticolo; }
            set { _filtroAttributiEstesiArticolo = value; }
        }
        
        [DataMember()]
        public string TabAttributiEstesiArticolo
        {
            get { return _tabAttributiEstesiArticolo; }
            set { _tabAttributiEstesiArticolo = value; }
        }
        
        [DataMember()]
        public decimal FlagTabTemp
        {
            get { return _flagTabTemp; }
            set { _flagTabTemp = value; }
        }
        
        [DataMember()]
        public string TabElaborazioneIntInv
        {
            get { return _tabElaborazioneIntInv; }
            set { _tabElaborazioneIntInv = value; }
        }
        
        [DataMember()]
        public string TabElaborazioneLot
        {
            get { return _tabElaborazioneLot; }
            set { _tabElaborazioneLot = value; }
        }
        
        [DataMember()]
        public decimal FlagValuta
        {
            get { return _flagValuta; }
            set { _flagValuta = value; }
        }
        
        /// <summary>
        /// Cambio can be null, zero or any decimal; no check ties it to FlagValuta or
        /// DecimaliCambio.
        /// </summary>
        [DataMember()]
        public decimal? Cambio
        {
            get { return _cambio; }
            set { _cambio = value; }
        }
        
        [DataMember()]
        public decimal? DecimaliCambio
        {
            get { return _decimaliCambio; }
            set { _decimaliCambio = value; }
        }
        
        /// <summary>
        /// The start and end dates are stored separately, and nothing here checks that
        /// FiltroDataVarIni is not later than FiltroDataVarFin.
        /// </summary>
        [DataMember()]
        public DateTime? FiltroDataVarIni
        {
            get { return _filtroDataVarIni; }
            set { _filtroDataVarIni = value; }
        }
        
        [DataMember()]
        public DateTime? FiltroDataVarFin
        {
            get { return _filtroDataVarFin; }
            set { _filtroDataVarFin = value; }
        }
    }
}
