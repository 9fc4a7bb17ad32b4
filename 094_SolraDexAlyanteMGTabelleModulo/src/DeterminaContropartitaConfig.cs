/*
 * Holds a flat set of selection values in one mutable object: thirty-two string properties and
 * thirteen decimal properties, each a direct pass-through to its own private field. The
 * constructor sets a known starting state: every string is empty except ArticoloEpu, which starts
 * as null, and every decimal is zero. Nothing here validates, links or derives values, so callers
 * may set properties in any order. For example, after new DeterminaContropartitaConfig() with only
 * CodiceArticolo set to "A1", Marca reads "", ArticoloEpu reads null and CodiceCliFor reads 0.
 */
namespace SolraDex.Alyante.MG_TabelleModulo
{
    public class DeterminaContropartitaConfig
    {
        /// <summary>
        /// String fields start as empty strings from the constructor, so an unset value reads as ""
        /// rather than null; _articoloEpu is the only string left null.
        /// </summary>
        private string _codiceArticolo;
        private string _marca;
        private string _sezionale;
        private string _codiceFamiglia;
        private string _codiceSottoFamiglia;
        private string _codiceGruppo;
        private string _codiceSottoGruppo;
        private string _categoriaContropartitaArt1;
        private string _categoriaContropartitaArt2;
        private string _tipoProd;
        private string _condizionePagamento;
        private string _raggruppamento1;
        private string _raggruppamento2;
        private string _raggruppamento3;
        private string _macroarea;
        private string _area;
        private string _zona;
        private string _macroCategoria;
        private string _categoria;
        private string _sottoCategoria;
        private string _categoriaContropartitaCliente;
        private string _codiceDestinatario;
        private string _codiceDocumento;
        private string _causaleContabile;
        private string _categoriaContropartitaDoc;
        private string _codiceProgetto;
        private string _codiceDeposito;
        private string _gruppoFase;
        private string _codiceElementoProgetto;
        private string _nodoRif;
        private string _causaleP;
        /// <summary>
        /// Unlike every other string field, this one starts as null, so code reading ArticoloEpu
        /// must handle null even when no caller has assigned it.
        /// </summary>
        private string _articoloEpu;

        /// <summary>
        /// Decimal fields start at zero, so an unset numeric value reads as 0 and cannot be told
        /// apart from a value explicitly set to 0.
        /// </summary>
        private decimal _codiceCliFor;
        private decimal _tipoCF;
        private decimal _intermedio;
        private decimal _agente;
        private decimal _sede;
        private decimal _flgInterGruppo;
        private decimal _tipoDocumento;
        private decimal _sottoTipoDocumento;
        private decimal _codiceFase;
        private decimal _tipoElementoProgetto;
        private decimal _tipoDocumentoContropartite;
        private decimal _divisione;
        private decimal _stagione;

        /// <summary>
        /// Sets every field to its starting value; because no property computes anything, this
        /// state is what a reader sees for any value the caller never assigns.
        /// </summary>
        public DeterminaContropartitaConfig()
        {
            // Starting strings at string.Empty lets callers call Length, Trim or compare on an
            // unset property without a null check, until a caller assigns null through a setter.
            _codiceArticolo = string.Empty;
            _marca = string.Empty;
            _sezionale = string.Empty;
            _codiceFamiglia = string.Empty;
            _codiceSottoFamiglia = string.Empty;
            _codiceGruppo = string.Empty;
            _codiceSottoGruppo = string.Empty;
            _categoriaContropartitaArt1 = string.Empty;
            _categoriaContropartitaArt2 = string.Empty;
            _tipoProd = string.Empty;
            _condizionePagamento = string.Empty;
            _raggruppamento1 = string.Empty;
            _raggruppamento2 = string.Empty;
            _raggruppamento3 = string.Empty;
            _macroarea = string.Empty;
            _area = string.Empty;
            _zona = string.Empty;
            _macroCategoria = string.Empty;
            _categoria = string.Empty;
            _sottoCategoria = string.Empty;
            _categoriaContropartitaCliente = string.Empty;
            _codiceDestinatario = string.Empty;
            _codiceDocumento = string.Empty;
            _causaleContabile = string.Empty;
            _categoriaContropartitaDoc = string.Empty;
            _codiceProgetto = string.Empty;
            _codiceDeposito = string.Empty;
            _gruppoFase = string.Empty;
            _codiceElementoProgetto = string.Empty;
            _nodoRif = string.Empty;
            _causaleP = string.Empty;
            // Left null on purpose of the code as written, which sets this field apart from the
            // other thirty-one string fields initialised to string.Empty.
            _articoloEpu = null;


            // A decimal field already defaults to 0, so these assignments do not change the
            // starting state; removing them would leave behaviour the same.
            _codiceCliFor = 0;
            _tipoCF = 0;
            _intermedio = 0;
            _agente = 0;
            _sede = 0;
            _flgInterGruppo = 0;
            _tipoDocumento = 0;
            _sottoTipoDocumento = 0;
            _codiceFase = 0;
            _tipoElementoProgetto = 0;
            _tipoDocumentoContropartite = 0;
            _divisione = 0;
            _stagione = 0;

        }

        /// <summary>
        /// Like every property below, the getter returns the field and the setter stores the value
        /// unchanged: no trimming, case change, length check or null check, so assigning null
        /// replaces the empty-string default.
        /// </summary>
        public string CodiceArticolo
        {
            get { return _codiceArticolo; }
            set { _codiceArticolo = value; }
        }

        public string Marca
        {
            get { return _marca; }
            set { _marca = value; }
        }

        public string Sezionale
        {
            get { return _sezionale; }
            set { _sezionale = value; }
        }

        public string CodiceFamiglia
        {
            get { return _codiceFamiglia; }
            set { _codiceFamiglia = value; }
        }

        public string CodiceSottoFamiglia
        {
            get { return _codiceSottoFamiglia; }
            set { _codiceSottoFamiglia = value; }
        }

        public string CodiceGruppo
        {
            get { return _codiceGruppo; }
            set { _codiceGruppo = value; }
        }

        public string CodiceSottoGruppo
        {
            get { return _codiceSottoGruppo; }
            set { _codiceSottoGruppo = value; }
        }

        /// <summary>
        /// CategoriaContropartitaArt1 and CategoriaContropartitaArt2 are separate fields; setting
        /// one never copies to or clears the other.
        /// </summary>
        public string CategoriaContropartitaArt1
        {
            get { return _categoriaContropartitaArt1; }
            set { _categoriaContropartitaArt1 = value; }
        }

        public string CategoriaContropartitaArt2
        {
            get { return _categoriaContropartitaArt2; }
            set { _categoriaContropartitaArt2 = value; }
        }

        public string TipoProd
        {
            get { return _tipoProd; }
            set { _tipoProd = value; }
        }

        public string CondizionePagamento
        {
            get { return _condizionePagamento; }
            set { _condizionePagamento = value; }
        }

        /// <summary>
        /// Raggruppamento1, Raggruppamento2 and Raggruppamento3 are independent; nothing requires
        /// that a lower-numbered one be set before a higher one.
        /// </summary>
        public string Raggruppamento1
        {
            get { return _raggruppamento1; }
            set { _raggruppamento1 = value; }
        }

        public string Raggruppamento2
        {
            get { return _raggruppamento2; }
            set { _raggruppamento2 = value; }
        }

        public string Raggruppamento3
        {
            get { return _raggruppamento3; }
            set { _raggruppamento3 = value; }
        }

        public string Macroarea
        {
            get { return _macroarea; }
            set { _macroarea = value; }
        }

        public string Area
        {
            get { return _area; }
            set { _area = value; }
        }

        public string Zona
        {
            get { return _zona; }
            set { _zona = value; }
        }

        public string MacroCategoria
        {
            get { return _macroCategoria; }
            set { _macroCategoria = value; }
        }

        public string Categoria
        {
            get { return _categoria; }
            set { _categoria = value; }
        }

        public string SottoCategoria
        {
            get { return _sottoCategoria; }
            set { _sottoCategoria = value; }
        }

        /// <summary>
        /// Stored separately from CategoriaContropartitaArt1, CategoriaContropartitaArt2 and
        /// CategoriaContropartitaDoc; the class never compares or merges these values.
        /// </summary>
        public string CategoriaContropartitaCliente
        {
            get { return _categoriaContropartitaCliente; }
            set { _categoriaContropartitaCliente = value; }
        }

        public string CodiceDestinatario
        {
            get { return _codiceDestinatario; }
            set { _codiceDestinatario = value; }
        }

        /// <summary>
        /// CodiceDocumento is a string, while TipoDocumento and SottoTipoDocumento below are
        /// decimals; each keeps its own field with no check between them.
        /// </summary>
        public string CodiceDocumento
        {
            get { return _codiceDocumento; }
            set { _codiceDocumento = value; }
        }

        public string CausaleContabile
        {
            get { return _causaleContabile; }
            set { _causaleContabile = value; }
        }

        public string CategoriaContropartitaDoc
        {
            get { return _categoriaContropartitaDoc; }
            set { _categoriaContropartitaDoc = value; }
        }

        public string CodiceProgetto
        {
            get { return _codiceProgetto; }
            set { _codiceProgetto = value; }
        }

        public string CodiceDeposito
        {
            get { return _codiceDeposito; }
            set { _codiceDeposito = value; }
        }

        public string GruppoFase
        {
            get { return _gruppoFase; }
            set { _gruppoFase = value; }
        }

        public string CodiceElementoProgetto
        {
            get { return _codiceElementoProgetto; }
            set { _codiceElementoProgetto = value; }
        }

        public string NodoRif
        {
            get { return _nodoRif; }
            set { _nodoRif = value; }
        }

        public string CausaleP
        {
            get { return _causaleP; }
            set { _causaleP = value; }
        }

        /// <summary>
        /// Returns null when never assigned, unlike the other string getters, which return "" in
        /// that case.
        /// </summary>
        public string ArticoloEpu
        {
            get { return _articoloEpu; }
            set { _articoloEpu = value; }
        }
        /// <summary>
        /// Numeric values are kept as decimal, so a whole number such as 42 and a fractional one
        /// such as 42.5 are both stored exactly as given; no rounding or range check is applied.
        /// </summary>
        public decimal CodiceCliFor
        {
            get { return _codiceCliFor; }
            set { _codiceCliFor = value; }
        }

        /// <summary>
        /// Stored as any decimal; nothing restricts the value to a fixed set of codes.
        /// </summary>
        public decimal TipoCF
        {
            get { return _tipoCF; }
            set { _tipoCF = value; }
        }

        public decimal Intermedio
        {
            get { return _intermedio; }
            set { _intermedio = value; }
        }

        public decimal Agente
        {
            get { return _agente; }
            set { _agente = value; }
        }

        public decimal Sede
        {
            get { return _sede; }
            set { _sede = value; }
        }

        /// <summary>
        /// Although the name suggests a flag, the setter accepts any decimal, for example 2 or -1,
        /// and the getter returns it unchanged.
        /// </summary>
        public decimal FlgInterGruppo
        {
            get { return _flgInterGruppo; }
            set { _flgInterGruppo = value; }
        }

        public decimal TipoDocumento
        {
            get { return _tipoDocumento; }
            set { _tipoDocumento = value; }
        }

        public decimal SottoTipoDocumento
        {
            get { return _sottoTipoDocumento; }
            set { _sottoTipoDocumento = value; }
        }

        public decimal CodiceFase
        {
            get { return _codiceFase; }
            set { _codiceFase = value; }
        }

        /// <summary>
        /// TipoElementoProgetto is a decimal, whereas CodiceElementoProgetto above is a string; the
        /// two are independent fields.
        /// </summary>
        public decimal TipoElementoProgetto
        {
            get { return _tipoElementoProgetto; }
            set { _tipoElementoProgetto = value; }
        }

        public decimal TipoDocumentoContropartite
        {
            get { return _tipoDocumentoContropartite; }
            set { _tipoDocumentoContropartite = value; }
        }

        public decimal Divisione
        {
            get { return _divisione; }
            set { _divisione = value; }
        }

        /// <summary>
        /// Like every decimal property, it reads 0 until set, so zero doubles as the "not given"
        /// value.
        /// </summary>
        public decimal Stagione
        {
            get { return _stagione; }
            set { _stagione = value; }
        }
    }
}
