/*
 * Carries request values as a data contract for DataContractSerializer: a Ditta number backed by
 * _id, a date, article, customer/supplier and price-list identifiers, quantities, and a few
 * numeric options. Each property is a plain pass-through to its field with no validation. The
 * constructor sets only CodiceValuta, and that default is missing from deserialized instances.
 */
namespace SolraDex.Alyante.MG_TabelleModulo
{
    using System;
    using System.Runtime.Serialization;

    /// <summary>
    /// As with the sibling contract, the root name is fixed, the elements have no XML namespace,
    /// and members without Order are written in alphabetical order of their property names.
    /// </summary>
    [DataContract(Name="RicalcoloPrezziParams", Namespace="")]
    public class RicalcoloPrezziParams
    {
        /// <summary>
        /// _id backs the Ditta property, so the element on the wire is named "Ditta".
        /// </summary>
        private decimal _id;
        private DateTime? _dataElaborazione;
        private decimal _inUsoADecorrere;
        private decimal _prioritaPrezziProvvigioni;
        private string _codiceArticolo;
        private string _varianteArticolo;
        private decimal _tipoClienteFornitore;
        /// <summary>
        /// The nullable members (codes, price list, exchange rate, quantities, phase, list type)
        /// can be sent as nil. The plain decimals default to 0 and cannot express absence.
        /// </summary>
        private decimal? _codiceClienteFornitore;
        private string _destinatario;
        private string _codiceArticoloCF;
        private decimal? _numeroListino;
        private string _codiceValuta;
        private decimal? _cambio;
        private string _deposito;
        private decimal? _quantita;
        private decimal? _quantita2;
        private decimal? _quantitaCF;
        private decimal? _tipoQuantita;
        private decimal? _codiceFase;
        private decimal _quantitaContoLavoro;
        private decimal _tempoLavorazione;
        private decimal? _tipoListinoFisso;
        private decimal _tuttiGliScaglioni;
        private decimal _omettiResultSet;


        // Default constructor
		public RicalcoloPrezziParams() : base() 
		{
			// The default goes through the property setter, which simply stores it.
			// DataContractSerializer skips this constructor when deserializing, so a message
			// without a CodiceValuta element yields null, not "EURO".
			CodiceValuta = "EURO";
		}

        /// <summary>
        /// Like every property below, this only returns or stores its field and accepts any value
        /// without checks.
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
        public decimal InUsoADecorrere
        {
            get { return _inUsoADecorrere; }
            set { _inUsoADecorrere = value; }
        }
        
        [DataMember()]
        public decimal PrioritaPrezziProvvigioni
        {
            get { return _prioritaPrezziProvvigioni; }
            set { _prioritaPrezziProvvigioni = value; }
        }
        
        [DataMember()]
        public string CodiceArticolo
        {
            get { return _codiceArticolo; }
            set { _codiceArticolo = value; }
        }
        
        [DataMember()]
        public string VarianteArticolo
        {
            get { return _varianteArticolo; }
            set { _varianteArticolo = value; }
        }
        
        [DataMember()]
        public decimal TipoClienteFornitore
        {
            get { return _tipoClienteFornitore; }
            set { _tipoClienteFornitore = value; }
        }
        
        [DataMember()]
        public decimal? CodiceClienteFornitore
        {
            get { return _codiceClienteFornitore; }
            set { _codiceClienteFornitore = value; }
        }
        
        [DataMember()]
        public string Destinatario
        {
            get { return _destinatario; }
            set { _destinatario = value; }
        }
        
        [DataMember()]
        public string CodiceArticoloCF
        {
            get { return _codiceArticoloCF; }
            set { _codiceArticoloCF = value; }
        }
        
        [DataMember()]
        public decimal? NumeroListino
        {
            get { return _numeroListino; }
            set { _numeroListino = value; }
        }
        
        [DataMember()]
        public string CodiceValuta
        {
            get { return _codiceValuta; }
            set { _codiceValuta = value; }
        }
        
        [DataMember()]
        public decimal? Cambio
        {
            get { return _cambio; }
            set { _cambio = value; }
        }
        
        [DataMember()]
        public string Deposito
        {
            get { return _deposito; }
            set { _deposito = value; }
        }
        
        [DataMember()]
        public decimal? Quantita
        {
            get { return _quantita; }
            set { _quantita = value; }
        }

        [DataMember()]
        public decimal? Quantita2
        {
            get { return _quantita2; }
            set { _quantita2 = value; }
        }

        [DataMember()]
        public decimal? QuantitaCF
        {
            get { return _quantitaCF; }
            set { _quantitaCF = value; }
        }

        [DataMember()]
        public decimal? TipoQuantita
        {
            get { return _tipoQuantita; }
            set { _tipoQuantita = value; }
        }

        [DataMember()]
        public decimal? CodiceFase
        {
            get { return _codiceFase; }
            set { _codiceFase = value; }
        }

        [DataMember()]
        public decimal QuantitaContoLavoro
        {
            get { return _quantitaContoLavoro; }
            set { _quantitaContoLavoro = value; }
        }

        [DataMember()]
        public decimal TempoLavorazione
        {
            get { return _tempoLavorazione; }
            set { _tempoLavorazione = value; }
        }
        
        [DataMember()]
        public decimal? TipoListinoFisso
        {
            get { return _tipoListinoFisso; }
            set { _tipoListinoFisso = value; }
        }
        
        /// <summary>
        /// TuttiGliScaglioni and OmettiResultSet are plain decimals left at 0 by the constructor,
        /// and nothing here limits them to particular values.
        /// </summary>
        [DataMember()]
        public decimal TuttiGliScaglioni
        {
            get { return _tuttiGliScaglioni; }
            set { _tuttiGliScaglioni = value; }
        }

        [DataMember()]
        public decimal OmettiResultSet
        {
            get { return _omettiResultSet; }
            set { _omettiResultSet = value; }
        }
    }
}
