/*
 * Holds one price recalculation row as a serializable entity. Nearly every value is a nullable
 * decimal, a nullable date or a string, each kept in a private field. Each property setter
 * compares the incoming value with the stored one and, only when they differ, calls
 * OnPropertyChanging, stores the value, then calls OnPropertyChanged. A static constructor
 * attaches the validation metadata class, so TypeDescriptor lookups on this type also see that
 * class's attributes. Identity rests on the single key value TipoListinoElaborato, which is shared
 * by the nested key class, CreateKey, Equals, GetHashCode and the equality operators.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlTypes;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;

namespace SolraDex.Alyante.MG_TabelleModulo
{
    /// <summary>
    /// Definisce l'entità RicalcoloPrezziMG.
    /// </summary>
    [DataContract(IsReference = true), MetadataType(typeof(RicalcoloPrezziMG_Validations))]
    public class RicalcoloPrezziMG : BaseEntity, IEntityWithTypedKey<RicalcoloPrezziMG.RicalcoloPrezziMGKey>
    {
        /// <summary>
        /// Runs once, before the first use of the type, so the metadata provider is in place before
        /// any instance exists or any property attributes are read through TypeDescriptor.
        /// </summary>
        static RicalcoloPrezziMG()
        {
            // Layers an AssociatedMetadataTypeTypeDescriptionProvider over this type, so
            // attributes declared on same-named members of RicalcoloPrezziMG_Validations are
            // reported as attributes of RicalcoloPrezziMG's properties. Without this line,
            // TypeDescriptor-based readers would not see them, and only code that honours the
            // MetadataType attribute on the class would find them.
            TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(RicalcoloPrezziMG), typeof(RicalcoloPrezziMG_Validations)), typeof(RicalcoloPrezziMG));
        }
        #region Informations
        #region RicalcoloPrezziMG
        /// <summary>
        /// Each constant's text equals the name of the property it labels, so callers that take
        /// property names as strings can use a compile-time constant. The setters below pass their
        /// names as separate string literals, so a renamed property needs its literal and its
        /// constant changed together, or name-based listeners will stop matching.
        /// </summary>
        public static class Informations
        {
            /// <summary>
            /// Same text as the class name.
            /// </summary>
            public const string EntityName = "RicalcoloPrezziMG";
            /// <summary>
            /// Differs from EntityName only by the trailing Set suffix, e.g. RicalcoloPrezziMG
            /// becomes RicalcoloPrezziMGSet.
            /// </summary>
            public const string EntitySetName = "RicalcoloPrezziMGSet";
            #region Property List
            /// <summary>
            /// Aggiornamento prezzo
            /// </summary>
            public const string AggiornamentoPrezzo = "AggiornamentoPrezzo";
            /// <summary>
            /// Applicazioni Personalizzate
            /// </summary>
            public const string ApplicazioniPersonalizzate = "ApplicazioniPersonalizzate";
            /// <summary>
            /// Quantità Massima
            /// </summary>
            public const string AQuantita = "AQuantita";
            /// <summary>
            /// BVM - Importo/Percentuale Base
            /// </summary>
            public const string BVMBase = "BVMBase";
            /// <summary>
            /// BVM - Moltiplicatore 1
            /// </summary>
            public const string BVMMoltiplicatore1 = "BVMMoltiplicatore1";
            /// <summary>
            /// BVM - Moltiplicatore 10
            /// </summary>
            public const string BVMMoltiplicatore10 = "BVMMoltiplicatore10";
            /// <summary>
            /// BVM - Moltiplicatore 2
            /// </summary>
            public const string BVMMoltiplicatore2 = "BVMMoltiplicatore2";
            /// <summary>
            /// BVM - Moltiplicatore 3
            /// </summary>
            public const string BVMMoltiplicatore3 = "BVMMoltiplicatore3";
            /// <summary>
            /// BVM - Moltiplicatore 4
            /// </summary>
            public const string BVMMoltiplicatore4 = "BVMMoltiplicatore4";
            /// <summary>
            /// BVM - Moltiplicatore 5
            /// </summary>
            public const string BVMMoltiplicatore5 = "BVMMoltiplicatore5";
            /// <summary>
            /// BVM - Moltiplicatore 6
            /// </summary>
            public const string BVMMoltiplicatore6 = "BVMMoltiplicatore6";
            /// <summary>
            /// BVM - Moltiplicatore 7
            /// </summary>
            public const string BVMMoltiplicatore7 = "BVMMoltiplicatore7";
            /// <summary>
            /// BVM - Moltiplicatore 8
            /// </summary>
            public const string BVMMoltiplicatore8 = "BVMMoltiplicatore8";
            /// <summary>
            /// BVM - Moltiplicatore 9
            /// </summary>
            public const string BVMMoltiplicatore9 = "BVMMoltiplicatore9";
            /// <summary>
            /// BVM - Moltiplicatore Base
            /// </summary>
            public const string BVMMoltiplicatoreBase = "BVMMoltiplicatoreBase";
            /// <summary>
            /// BVM - Variante 1
            /// </summary>
            public const string BVMVariante1 = "BVMVariante1";
            /// <summary>
            /// BVM - Variante 10
            /// </summary>
            public const string BVMVariante10 = "BVMVariante10";
            /// <summary>
            /// BVM - Variante 2
            /// </summary>
            public const string BVMVariante2 = "BVMVariante2";
            /// <summary>
            /// BVM - Variante 3
            /// </summary>
            public const string BVMVariante3 = "BVMVariante3";
            /// <summary>
            /// BVM - Variante 4
            /// </summary>
            public const string BVMVariante4 = "BVMVariante4";
            /// <summary>
            /// BVM - Variante 5
            /// </summary>
            public const string BVMVariante5 = "BVMVariante5";
            /// <summary>
            /// BVM - Variante 6
            /// </summary>
            public const string BVMVariante6 = "BVMVariante6";
            /// <summary>
            /// BVM - Variante 7
            /// </summary>
            public const string BVMVariante7 = "BVMVariante7";
            /// <summary>
            /// BVM - Variante 8
            /// </summary>
            public const string BVMVariante8 = "BVMVariante8";
            /// <summary>
            /// BVM - Variante 9
            /// </summary>
            public const string BVMVariante9 = "BVMVariante9";
            /// <summary>
            /// Campagna
            /// </summary>
            public const string CodiceCampagna = "CodiceCampagna";
            /// <summary>
            /// Costo aggiuntivo 1
            /// </summary>
            public const string CostoAggiuntivo1 = "CostoAggiuntivo1";
            /// <summary>
            /// Costo aggiuntivo 2
            /// </summary>
            public const string CostoAggiuntivo2 = "CostoAggiuntivo2";
            /// <summary>
            /// Quantità Minima
            /// </summary>
            public const string DaQuantita = "DaQuantita";
            /// <summary>
            /// Data di creazione
            /// </summary>
            public const string DataCreazioneListino = "DataCreazioneListino";
            /// <summary>
            /// Data stampa listino
            /// </summary>
            public const string DataStampaListino = "DataStampaListino";
            /// <summary>
            /// Data ultimo aggiornamento
            /// </summary>
            public const string DataUltimoAggiornamento = "DataUltimoAggiornamento";
            /// <summary>
            /// Fattore conversione
            /// </summary>
            public const string FattoreConversione = "FattoreConversione";
            /// <summary>
            /// Flag Prezzo BVM
            /// </summary>
            public const string FlagPrezzoBVM = "FlagPrezzoBVM";
            /// <summary>
            /// Provvigione Articolo
            /// </summary>
            public const string ImportoProvvigione = "ImportoProvvigione";
            /// <summary>
            /// Indicatore Calcolo prezzo: 1. Listino Pubblico 2. Listino Netto 3. Costo Ultimo 4. Costo Medio 5. Costo Standard 6. Manuale 7. Costo Sostituzione 8. Costo FIFO 9. Costo LIFO 10. Costo Dramma 11. Costo Comodato 12. Costo Omaggio 13. Listino Conto Deposito 14. Listino Conto Visione 15. Valore Libero
            /// </summary>
            public const string IndicatoreCalcoloPrezzo1 = "IndicatoreCalcoloPrezzo1";
            /// <summary>
            /// Indicatore Calcolo prezzo: 1. Listino Pubblico 2. Listino Netto 3. Costo Ultimo 4. Costo Medio 5. Costo Standard 6. Manuale 7. Costo Sostituzione 8. Costo FIFO 9. Costo LIFO 10. Costo Dramma 11. Costo Comodato 12. Costo Omaggio 13. Listino Conto Deposito 14. Listino Conto Visione 15. Valore Libero
            /// </summary>
            public const string IndicatoreCalcoloPrezzo2 = "IndicatoreCalcoloPrezzo2";
            /// <summary>
            /// Indicatore Calcolo quantità: 1. Quantità Predefinita Articolo 2. Quantità Sconti/Maggiorazioni Scaglioni 3. Contratti 4. Quantità Offerta 5. Quantità Prezzo Confezionamento Personalizzato 6. Quantità BVM
            /// </summary>
            public const string IndicatoreCalcoloQuantita1 = "IndicatoreCalcoloQuantita1";
            /// <summary>
            /// Indicatore Calcolo quantità: 1. Quantità Predefinita Articolo 2. Quantità Sconti/Maggiorazioni Scaglioni 3. Contratti 4. Quantità Offerta 5. Quantità Prezzo Confezionamento Personalizzato 6. Quantità BVM
            /// </summary>
            public const string IndicatoreCalcoloQuantita2 = "IndicatoreCalcoloQuantita2";
            /// <summary>
            /// Indicatore gestione prezzo: 1. Solo prezzi listino 2. Solo prezzi contratto 3. Contratti :listini
            /// </summary>
            public const string IndicatoreGestionePrezzo = "IndicatoreGestionePrezzo";
            /// <summary>
            /// Flag listino variato
            /// </summary>
            public const string ListinoVariato = "ListinoVariato";
            /// <summary>
            /// Maggiorazione 1
            /// </summary>
            public const string Maggiorazione1 = "Maggiorazione1";
            /// <summary>
            /// Maggiorazione 2
            /// </summary>
            public const string Maggiorazione2 = "Maggiorazione2";
            /// <summary>
            /// Maggiorazione Importo
            /// </summary>
            public const string MaggiorazioneImporto = "MaggiorazioneImporto";
            /// <summary>
            /// Note
            /// </summary>
            public const string Note = "Note";
            /// <summary>
            /// Numero listino
            /// </summary>
            public const string NumeroListino = "NumeroListino";
            /// <summary>
            /// Numero listino preferenziale utilizzato
            /// </summary>
            public const string NumeroListinoUtilizzato = "NumeroListinoUtilizzato";
            /// <summary>
            /// Numero Pagina Stampa Listino Cliente
            /// </summary>
            public const string NumerPaginaStampaListino = "NumerPaginaStampaListino";
            /// <summary>
            /// Provvigione Percentuale
            /// </summary>
            public const string PercentualeProvvigione = "PercentualeProvvigione";
            /// <summary>
            /// Percentuale
            /// </summary>
            public const string PercentualeRicaricoDelta = "PercentualeRicaricoDelta";
            /// <summary>
            /// Prezzo no listino Iva Compresa
            /// </summary>
            public const string PrezzoIvaCompresa = "PrezzoIvaCompresa";
            /// <summary>
            /// Prezzo Lordo
            /// </summary>
            public const string PrezzoLordo = "PrezzoLordo";
            /// <summary>
            /// Prezzo Lordo listino 2
            /// </summary>
            public const string PrezzoLordo2 = "PrezzoLordo2";
            /// <summary>
            /// Prezzo Lordo condizioni di pagamento S per forza nella get senza suffisso
            /// </summary>
            public const string PrezzoLordoCF = "PrezzoLordoCF";
            /// <summary>
            /// Prezzo Netto
            /// </summary>
            public const string PrezzoNetto = "PrezzoNetto";
            /// <summary>
            /// Prezzo Netto listino 2
            /// </summary>
            public const string PrezzoNetto2 = "PrezzoNetto2";
            /// <summary>
            /// Prezzo Netto condizioni di pagamento S per forza nella get senza suffisso
            /// </summary>
            public const string PrezzoNettoCF = "PrezzoNettoCF";
            /// <summary>
            /// Sconto 1
            /// </summary>
            public const string Sconto1 = "Sconto1";
            /// <summary>
            /// Sconto 2
            /// </summary>
            public const string Sconto2 = "Sconto2";
            /// <summary>
            /// Sconto 3
            /// </summary>
            public const string Sconto3 = "Sconto3";
            /// <summary>
            /// Sconto 4
            /// </summary>
            public const string Sconto4 = "Sconto4";
            /// <summary>
            /// Sconto 5
            /// </summary>
            public const string Sconto5 = "Sconto5";
            /// <summary>
            /// Sconto 6
            /// </summary>
            public const string Sconto6 = "Sconto6";
            /// <summary>
            /// Sconto Importo
            /// </summary>
            public const string ScontoImporto = "ScontoImporto";
            /// <summary>
            /// Stato Listino (0=effettivo, 10=per ciclo magazzino, 20=per simulazione)
            /// </summary>
            public const string Stato = "Stato";
            /// <summary>
            /// Codice tabella provvigione/sconto sede
            /// </summary>
            public const string TabellaProvvigioniSconti = "TabellaProvvigioniSconti";
            /// <summary>
            /// Tipologia listino da valorizzare Aly dalla 7.00.01 si aggiunge il codice 133 per il listino vendita
            /// </summary>
            public const string TipoListinoElaborato = "TipoListinoElaborato";
            /// <summary>
            /// Tipo Variazione Listino da Visualizzare
            /// </summary>
            public const string TipoVariazioneListino = "TipoVariazioneListino";
            /// <summary>
            /// Prezzo UM Contenuto S per forza nella get senza suffisso
            /// </summary>
            public const string UMCF = "UMCF";
            /// <summary>
            /// UM Personalizzata
            /// </summary>
            public const string UMPers = "UMPers";
            /// <summary>
            /// UM di riferimento articolo
            /// </summary>
            public const string UnitaMisura = "UnitaMisura";
            /// <summary>
            /// Valore libero
            /// </summary>
            public const string ValoreLibero = "ValoreLibero";
            #endregion
            #region Foreign key
            #endregion
        }
        #endregion
        #endregion

        #region Proprietà
        /// <summary>
        /// Backing field with no initializer, so a new instance starts with null here. The getter
        /// returns that null as is, so callers must handle null separately from zero.
        /// </summary>
        private System.Nullable<decimal> _aggiornamentoPrezzo;
        /// <summary>
        /// Aggiornamento prezzo
        /// </summary>
        [DataMember]
        [WellFormedNumber(17,6)]
        public System.Nullable<decimal> AggiornamentoPrezzo
        {
            // Returns the field directly, with no conversion or default, so a null stored value
            // reaches callers unchanged.
            get
            {
                return _aggiornamentoPrezzo;
            }
            set
            {
                // object.Equals boxes both nullables and compares them by value. Null against null
                // counts as equal, but null against 0m does not. 1.50m against 1.5m is also equal,
                // because decimal equality ignores trailing zeros, so that assignment keeps the
                // stored scale and raises nothing.
                if (!object.Equals(value, _aggiornamentoPrezzo))
                {
                    // Called while the field still holds the old value, so a handler that reads
                    // AggiornamentoPrezzo here sees the value about to be replaced.
                    OnPropertyChanging("AggiornamentoPrezzo");
                    _aggiornamentoPrezzo = value;
                    // Called only after the store, so handlers see the new value. Every setter in
                    // the class follows this same order: compare, OnPropertyChanging, assign,
                    // OnPropertyChanged.
                    OnPropertyChanged("AggiornamentoPrezzo");
                }
            }
        }
        /// <summary>
        /// Nullable decimal carrying WellFormedNumber(5,0), the same arguments as
        /// NumerPaginaStampaListino. The attribute is only declared here and the setter does not
        /// check it, so any decimal is stored.
        /// </summary>
        private System.Nullable<decimal> _applicazioniPersonalizzate;
        /// <summary>
        /// Applicazioni Personalizzate
        /// </summary>
        [DataMember]
        [WellFormedNumber(5,0)]
        public System.Nullable<decimal> ApplicazioniPersonalizzate
        {
            get
            {
                return _applicazioniPersonalizzate;
            }
            set
            {
                // When the value is unchanged, neither notification is raised. Reassigning the
                // current value is therefore silent and cheap.
                if (!object.Equals(value, _applicazioniPersonalizzate))
                {
                    OnPropertyChanging("ApplicazioniPersonalizzate");
                    _applicazioniPersonalizzate = value;
                    OnPropertyChanged("ApplicazioniPersonalizzate");
                }
            }
        }
        /// <summary>
        /// Pairs with DaQuantita, and both carry WellFormedNumber(14,3). This class never compares
        /// the two, so AQuantita may be below DaQuantita, and either one may be null on its own.
        /// </summary>
        private System.Nullable<decimal> _aQuantita;
        /// <summary>
        /// Quantità Massima
        /// </summary>
        [DataMember]
        [WellFormedNumber(14,3)]
        public System.Nullable<decimal> AQuantita
        {
            get
            {
                return _aQuantita;
            }
            set
            {
                if (!object.Equals(value, _aQuantita))
                {
                    OnPropertyChanging("AQuantita");
                    _aQuantita = value;
                    OnPropertyChanged("AQuantita");
                }
            }
        }
        /// <summary>
        /// Shares WellFormedNumber(17,6) with the ten BVMVariante values and the price fields. The
        /// BVMMoltiplicatore values use (12,5) instead.
        /// </summary>
        private System.Nullable<decimal> _bVMBase;
        /// <summary>
        /// BVM - Importo/Percentuale Base
        /// </summary>
        [DataMember]
        [WellFormedNumber(17,6)]
        public System.Nullable<decimal> BVMBase
        {
            get
            {
                return _bVMBase;
            }
            set
            {
                if (!object.Equals(value, _bVMBase))
                {
                    OnPropertyChanging("BVMBase");
                    _bVMBase = value;
                    OnPropertyChanged("BVMBase");
                }
            }
        }
        /// <summary>
        /// First of ten numbered multipliers, which together with BVMMoltiplicatoreBase all carry
        /// WellFormedNumber(12,5). Each is an independent property, so setting one raises
        /// notifications only under its own name.
        /// </summary>
        private System.Nullable<decimal> _bVMMoltiplicatore1;
        /// <summary>
        /// BVM - Moltiplicatore 1
        /// </summary>
        [DataMember]
        [WellFormedNumber(12,5)]
        public System.Nullable<decimal> BVMMoltiplicatore1
        {
            get
            {
                return _bVMMoltiplicatore1;
            }
            set
            {
                if (!object.Equals(value, _bVMMoltiplicatore1))
                {
                    OnPropertyChanging("BVMMoltiplicatore1");
                    _bVMMoltiplicatore1 = value;
                    OnPropertyChanged("BVMMoltiplicatore1");
                }
            }
        }
        /// <summary>
        /// Members are ordered alphabetically by name, so 10 comes between 1 and 2; the same
        /// happens with BVMVariante10. Nothing in the class relies on this order.
        /// </summary>
        private System.Nullable<decimal> _bVMMoltiplicatore10;
        /// <summary>
        /// BVM - Moltiplicatore 10
        /// </summary>
        [DataMember]
        [WellFormedNumber(12,5)]
        public System.Nullable<decimal> BVMMoltiplicatore10
        {
            get
            {
                return _bVMMoltiplicatore10;
            }
            set
            {
                if (!object.Equals(value, _bVMMoltiplicatore10))
                {
                    OnPropertyChanging("BVMMoltiplicatore10");
                    _bVMMoltiplicatore10 = value;
                    OnPropertyChanged("BVMMoltiplicatore10");
                }
            }
        }
        /// <summary>
        /// The literal BVMMoltiplicatore2 passed to both notifications must stay identical to
        /// Informations.BVMMoltiplicatore2, or listeners filtering by the constant will miss this
        /// change.
        /// </summary>
        private System.Nullable<decimal> _bVMMoltiplicatore2;
        /// <summary>
        /// BVM - Moltiplicatore 2
        /// </summary>
        [DataMember]
        [WellFormedNumber(12,5)]
        public System.Nullable<decimal> BVMMoltiplicatore2
        {
            get
            {
                return _bVMMoltiplicatore2;
            }
            set
            {
                if (!object.Equals(value, _bVMMoltiplicatore2))
                {
                    OnPropertyChanging("BVMMoltiplicatore2");
                    _bVMMoltiplicatore2 = value;
                    OnPropertyChanged("BVMMoltiplicatore2");
                }
            }
        }
        /// <summary>
        /// Null and zero are distinct stored states. Assigning null while 0m is stored raises both
        /// notifications, because object.Equals(null, 0m) is false.
        /// </summary>
        private System.Nullable<decimal> _bVMMoltiplicatore3;
        /// <summary>
        /// BVM - Moltiplicatore 3
        /// </summary>
        [DataMember]
        [WellFormedNumber(12,5)]
        public System.Nullable<decimal> BVMMoltiplicatore3
        {
            get
            {
                return _bVMMoltiplicatore3;
            }
            set
            {
                if (!object.Equals(value, _bVMMoltiplicatore3))
                {
                    OnPropertyChanging("BVMMoltiplicatore3");
                    _bVMMoltiplicatore3 = value;
                    OnPropertyChanged("BVMMoltiplicatore3");
                }
            }
        }
        /// <summary>
        /// Assigning 2.00000m while 2m is stored passes the equality guard as unchanged, so the
        /// field keeps the scale of 2m.
        /// </summary>
        private System.Nullable<decimal> _bVMMoltiplicatore4;
        /// <summary>
        /// BVM - Moltiplicatore 4
        /// </summary>
        [DataMember]
        [WellFormedNumber(12,5)]
        public System.Nullable<decimal> BVMMoltiplicatore4
        {
            get
            {
                return _bVMMoltiplicatore4;
            }
            set
            {
                if (!object.Equals(value, _bVMMoltiplicatore4))
                {
                    OnPropertyChanging("BVMMoltiplicatore4");
                    _bVMMoltiplicatore4 = value;
                    OnPropertyChanged("BVMMoltiplicatore4");
                }
            }
        }
        /// <summary>
        /// Marked DataMember like every value property here, so it takes part in DataContract
        /// serialization under its property name.
        /// </summary>
        private System.Nullable<decimal> _bVMMoltiplicatore5;
        /// <summary>
        /// BVM - Moltiplicatore 5
        /// </summary>
        [DataMember]
        [WellFormedNumber(12,5)]
        public System.Nullable<decimal> BVMMoltiplicatore5
        {
            get
            {
                return _bVMMoltiplicatore5;
            }
            set
            {
                if (!object.Equals(value, _bVMMoltiplicatore5))
                {
                    OnPropertyChanging("BVMMoltiplicatore5");
                    _bVMMoltiplicatore5 = value;
                    OnPropertyChanged("BVMMoltiplicatore5");
                }
            }
        }
        /// <summary>
        /// On deserialization through the DataMember property, the setter runs as for any caller,
        /// so the guard and the notifications apply then too.
        /// </summary>
        private System.Nullable<decimal> _bVMMoltiplicatore6;
        /// <summary>
        /// BVM - Moltiplicatore 6
        /// </summary>
        [DataMember]
        [WellFormedNumber(12,5)]
        public System.Nullable<decimal> BVMMoltiplicatore6
        {
            get
            {
                return _bVMMoltiplicatore6;
            }
            set
            {
                if (!object.Equals(value, _bVMMoltiplicatore6))
                {
                    OnPropertyChanging("BVMMoltiplicatore6");
                    _bVMMoltiplicatore6 = value;
                    OnPropertyChanged("BVMMoltiplicatore6");
                }
            }
        }
        /// <summary>
        /// No setter here validates or clamps its value. A negative or oversized multiplier is
        /// stored exactly as given.
        /// </summary>
        private System.Nullable<decimal> _bVMMoltiplicatore7;
        /// <summary>
        /// BVM - Moltiplicatore 7
        /// </summary>
        [DataMember]
        [WellFormedNumber(12,5)]
        public System.Nullable<decimal> BVMMoltiplicatore7
        {
            get
            {
                return _bVMMoltiplicatore7;
            }
            set
            {
                if (!object.Equals(value, _bVMMoltiplicatore7))
                {
                    OnPropertyChanging("BVMMoltiplicatore7");
                    _bVMMoltiplicatore7 = value;
                    OnPropertyChanged("BVMMoltiplicatore7");
                }
            }
        }
        /// <summary>
        /// Same pattern as the other multipliers: nullable, WellFormedNumber(12,5), with
        /// notifications only on a real change.
        /// </summary>
        private System.Nullable<decimal> _bVMMoltiplicatore8;
        /// <summary>
        /// BVM - Moltiplicatore 8
        /// </summary>
        [DataMember]
        [WellFormedNumber(12,5)]
        public System.Nullable<decimal> BVMMoltiplicatore8
        {
            get
            {
                return _bVMMoltiplicatore8;
            }
            set
            {
                if (!object.Equals(value, _bVMMoltiplicatore8))
                {
                    OnPropertyChanging("BVMMoltiplicatore8");
                    _bVMMoltiplicatore8 = value;
                    OnPropertyChanged("BVMMoltiplicatore8");
                }
            }
        }
        /// <summary>
        /// The last numbered multiplier in source order, after BVMMoltiplicatore8.
        /// </summary>
        private System.Nullable<decimal> _bVMMoltiplicatore9;
        /// <summary>
        /// BVM - Moltiplicatore 9
        /// </summary>
        [DataMember]
        [WellFormedNumber(12,5)]
        public System.Nullable<decimal> BVMMoltiplicatore9
        {
            get
            {
                return _bVMMoltiplicatore9;
            }
            set
            {
                if (!object.Equals(value, _bVMMoltiplicatore9))
                {
                    OnPropertyChanging("BVMMoltiplicatore9");
                    _bVMMoltiplicatore9 = value;
                    OnPropertyChanged("BVMMoltiplicatore9");
                }
            }
        }
        /// <summary>
        /// Grouped by name with the numbered multipliers and given the same WellFormedNumber(12,5).
        /// The class does not combine it with them in any calculation.
        /// </summary>
        private System.Nullable<decimal> _bVMMoltiplicatoreBase;
        /// <summary>
        /// BVM - Moltiplicatore Base
        /// </summary>
        [DataMember]
        [WellFormedNumber(12,5)]
        public System.Nullable<decimal> BVMMoltiplicatoreBase
        {
            get
            {
                return _bVMMoltiplicatoreBase;
            }
            set
            {
                if (!object.Equals(value, _bVMMoltiplicatoreBase))
                {
                    OnPropertyChanging("BVMMoltiplicatoreBase");
                    _bVMMoltiplicatoreBase = value;
                    OnPropertyChanged("BVMMoltiplicatoreBase");
                }
            }
        }
        /// <summary>
        /// First of ten numbered variant amounts, each WellFormedNumber(17,6) like BVMBase. No code
        /// in this class derives a variant from the base or from a multiplier.
        /// </summary>
        private System.Nullable<decimal> _bVMVariante1;
        /// <summary>
        /// BVM - Variante 1
        /// </summary>
        [DataMember]
        [WellFormedNumber(17,6)]
        public System.Nullable<decimal> BVMVariante1
        {
            get
            {
                return _bVMVariante1;
            }
            set
            {
                if (!object.Equals(value, _bVMVariante1))
                {
                    OnPropertyChanging("BVMVariante1");
                    _bVMVariante1 = value;
                    OnPropertyChanged("BVMVariante1");
                }
            }
        }
        /// <summary>
        /// Placed before BVMVariante2 by alphabetical ordering, as with BVMMoltiplicatore10.
        /// </summary>
        private System.Nullable<decimal> _bVMVariante10;
        /// <summary>
        /// BVM - Variante 10
        /// </summary>
        [DataMember]
        [WellFormedNumber(17,6)]
        public System.Nullable<decimal> BVMVariante10
        {
            get
            {
                return _bVMVariante10;
            }
            set
            {
                if (!object.Equals(value, _bVMVariante10))
                {
                    OnPropertyChanging("BVMVariante10");
                    _bVMVariante10 = value;
                    OnPropertyChanged("BVMVariante10");
                }
            }
        }
        /// <summary>
        /// An independent nullable value. Setting it never touches BVMVariante1 or any other
        /// variant.
        /// </summary>
        private System.Nullable<decimal> _bVMVariante2;
        /// <summary>
        /// BVM - Variante 2
        /// </summary>
        [DataMember]
        [WellFormedNumber(17,6)]
        public System.Nullable<decimal> BVMVariante2
        {
            get
            {
                return _bVMVariante2;
            }
            set
            {
                if (!object.Equals(value, _bVMVariante2))
                {
                    OnPropertyChanging("BVMVariante2");
                    _bVMVariante2 = value;
                    OnPropertyChanged("BVMVariante2");
                }
            }
        }
        /// <summary>
        /// Equal values at different scales, such as 7.5m and 7.500000m, count as unchanged here
        /// and trigger no notification.
        /// </summary>
        private System.Nullable<decimal> _bVMVariante3;
        /// <summary>
        /// BVM - Variante 3
        /// </summary>
        [DataMember]
        [WellFormedNumber(17,6)]
        public System.Nullable<decimal> BVMVariante3
        {
            get
            {
                return _bVMVariante3;
            }
            set
            {
                if (!object.Equals(value, _bVMVariante3))
                {
                    OnPropertyChanging("BVMVariante3");
                    _bVMVariante3 = value;
                    OnPropertyChanged("BVMVariante3");
                }
            }
        }
        /// <summary>
        /// Null until assigned, and a null stored here stays null through serialization under the
        /// DataMember name.
        /// </summary>
        private System.Nullable<decimal> _bVMVariante4;
        /// <summary>
        /// BVM - Variante 4
        /// </summary>
        [DataMember]
        [WellFormedNumber(17,6)]
        public System.Nullable<decimal> BVMVariante4
        {
            get
            {
                return _bVMVariante4;
            }
            set
            {
                if (!object.Equals(value, _bVMVariante4))
                {
                    OnPropertyChanging("BVMVariante4");
                    _bVMVariante4 = value;
                    OnPropertyChanged("BVMVariante4");
                }
            }
        }
        /// <summary>
        /// Like every property, it raises OnPropertyChanging before the store and OnPropertyChanged
        /// after it, only on an actual change.
        /// </summary>
        private System.Nullable<decimal> _bVMVariante5;
        /// <summary>
        /// BVM - Variante 5
        /// </summary>
        [DataMember]
        [WellFormedNumber(17,6)]
        public System.Nullable<decimal> BVMVariante5
        {
            get
            {
                return _bVMVariante5;
            }
            set
            {
                if (!object.Equals(value, _bVMVariante5))
                {
                    OnPropertyChanging("BVMVariante5");
                    _bVMVariante5 = value;
                    OnPropertyChanged("BVMVariante5");
                }
            }
        }
        /// <summary>
        /// Uses the same WellFormedNumber(17,6) declaration as the other variants.
        /// </summary>
        private System.Nullable<decimal> _bVMVariante6;
        /// <summary>
        /// BVM - Variante 6
        /// </summary>
        [DataMember]
        [WellFormedNumber(17,6)]
        public System.Nullable<decimal> BVMVariante6
        {
            get
            {
                return _bVMVariante6;
            }
            set
            {
                if (!object.Equals(value, _bVMVariante6))
                {
                    OnPropertyChanging("BVMVariante6");
                    _bVMVariante6 = value;
                    OnPropertyChanged("BVMVariante6");
                }
            }
        }
        /// <summary>
        /// A stored value is returned exactly as assigned; the getter does no rounding to the
        /// declared number format.
        /// </summary>
        private System.Nullable<decimal> _bVMVariante7;
        /// <summary>
        /// BVM - Variante 7
        /// </summary>
        [DataMember]
        [WellFormedNumber(17,6)]
        public System.Nullable<decimal> BVMVariante7
        {
            get
            {
                return _bVMVariante7;
            }
            set
            {
                if (!object.Equals(value, _bVMVariante7))
                {
                    OnPropertyChanging("BVMVariante7");
                    _bVMVariante7 = value;
                    OnPropertyChanged("BVMVariante7");
                }
            }
        }
        /// <summary>
        /// Has no link to BVMMoltiplicatore8 in this class, despite the parallel name.
        /// </summary>
        private System.Nullable<decimal> _bVMVariante8;
        /// <summary>
        /// BVM - Variante 8
        /// </summary>
        [DataMember]
        [WellFormedNumber(17,6)]
        public System.Nullable<decimal> BVMVariante8
        {
            get
            {
                return _bVMVariante8;
            }
            set
            {
                if (!object.Equals(value, _bVMVariante8))
                {
                    OnPropertyChanging("BVMVariante8");
                    _bVMVariante8 = value;
                    OnPropertyChanged("BVMVariante8");
                }
            }
        }
        /// <summary>
        /// The last variant in source order, following BVMVariante8.
        /// </summary>
        private System.Nullable<decimal> _bVMVariante9;
        /// <summary>
        /// BVM - Variante 9
        /// </summary>
        [DataMember]
        [WellFormedNumber(17,6)]
        public System.Nullable<decimal> BVMVariante9
        {
            get
            {
                return _bVMVariante9;
            }
            set
            {
                if (!object.Equals(value, _bVMVariante9))
                {
                    OnPropertyChanging("BVMVariante9");
                    _bVMVariante9 = value;
                    OnPropertyChanged("BVMVariante9");
                }
            }
        }
        /// <summary>
        /// String field limited by MaxTextLength(10). The setter has no length check, so a longer
        /// text is stored until attribute-based validation is run.
        /// </summary>
        private string _codiceCampagna;
        /// <summary>
        /// Campagna
        /// </summary>
        [DataMember]
        [MaxTextLength(10)]
        public string CodiceCampagna
        {
            get
            {
                return _codiceCampagna;
            }
            set
            {
                // For strings, object.Equals compares contents, so a different instance with the
                // same text raises nothing. Null and an empty string count as different and do
                // raise notifications.
                if (!object.Equals(value, _codiceCampagna))
                {
                    OnPropertyChanging("CodiceCampagna");
                    _codiceCampagna = value;
                    OnPropertyChanged("CodiceCampagna");
                }
            }
        }
        /// <summary>
        /// Carries WellFormedNumber(17,6) like the price fields. The class never adds it to any
        /// price.
        /// </summary>
        private System.Nullable<decimal> _costoAggiuntivo1;
        /// <summary>
        /// Costo aggiuntivo 1
        /// </summary>
        [DataMember]
        [WellFormedNumber(17,6)]
        public System.Nullable<decimal> CostoAggiuntivo1
        {
            get
            {
                return _costoAggiuntivo1;
            }
            set
            {
                if (!object.Equals(value, _costoAggiuntivo1))
                {
                    OnPropertyChanging("CostoAggiuntivo1");
                    _costoAggiuntivo1 = value;
                    OnPropertyChanged("CostoAggiuntivo1");
                }
            }
        }
        /// <summary>
        /// Independent of CostoAggiuntivo1; each keeps its own null or value.
        /// </summary>
        private System.Nullable<decimal> _costoAggiuntivo2;
        /// <summary>
        /// Costo aggiuntivo 2
        /// </summary>
        [DataMember]
        [WellFormedNumber(17,6)]
        public System.Nullable<decimal> CostoAggiuntivo2
        {
            get
            {
                return _costoAggiuntivo2;
            }
            set
            {
                if (!object.Equals(value, _costoAggiuntivo2))
                {
                    OnPropertyChanging("CostoAggiuntivo2");
                    _costoAggiuntivo2 = value;
                    OnPropertyChanged("CostoAggiuntivo2");
                }
            }
        }
        /// <summary>
        /// Lower end of the quantity range, with the same WellFormedNumber(14,3) as AQuantita. Each
        /// bound may be null on its own.
        /// </summary>
        private System.Nullable<decimal> _daQuantita;
        /// <summary>
        /// Quantità Minima
        /// </summary>
        [DataMember]
        [WellFormedNumber(14,3)]
        public System.Nullable<decimal> DaQuantita
        {
            get
            {
                return _daQuantita;
            }
            set
            {
                if (!object.Equals(value, _daQuantita))
                {
                    OnPropertyChanging("DaQuantita");
                    _daQuantita = value;
                    OnPropertyChanged("DaQuantita");
                }
            }
        }
        /// <summary>
        /// Nullable DateTime with no number or length attribute. object.Equals on DateTime compares
        /// ticks only, so assigning the same instant with a different Kind is treated as unchanged
        /// and the stored Kind remains.
        /// </summary>
        private System.Nullable<DateTime> _dataCreazioneListino;
        /// <summary>
        /// Data di creazione
        /// </summary>
        [DataMember]
        
        public System.Nullable<DateTime> DataCreazioneListino
        {
            get
            {
                return _dataCreazioneListino;
            }
            set
            {
                if (!object.Equals(value, _dataCreazioneListino))
                {
                    OnPropertyChanging("DataCreazioneListino");
                    _dataCreazioneListino = value;
                    OnPropertyChanged("DataCreazioneListino");
                }
            }
        }
        /// <summary>
        /// Follows the same guard as the other dates, so only a different tick count or a null
        /// change fires notifications.
        /// </summary>
        private System.Nullable<DateTime> _dataStampaListino;
        /// <summary>
        /// Data stampa listino
        /// </summary>
        [DataMember]
        
        public System.Nullable<DateTime> DataStampaListino
        {
            get
            {
                return _dataStampaListino;
            }
            set
            {
                if (!object.Equals(value, _dataStampaListino))
                {
                    OnPropertyChanging("DataStampaListino");
                    _dataStampaListino = value;
                    OnPropertyChanged("DataStampaListino");
                }
            }
        }
        /// <summary>
        /// No setter in this class updates this date when other values change; it holds only what
        /// callers assign.
        /// </summary>
        private System.Nullable<DateTime> _dataUltimoAggiornamento;
        /// <summary>
        /// Data ultimo aggiornamento
        /// </summary>
        [DataMember]
        
        public System.Nullable<DateTime> DataUltimoAggiornamento
        {
            get
            {
                return _dataUltimoAggiornamento;
            }
            set
            {
                if (!object.Equals(value, _dataUltimoAggiornamento))
                {
                    OnPropertyChanging("DataUltimoAggiornamento");
                    _dataUltimoAggiornamento = value;
                    OnPropertyChanged("DataUltimoAggiornamento");
                }
            }
        }
        /// <summary>
        /// The only field with WellFormedNumber(10,5). The class performs no conversion with it,
        /// and a zero or null factor is stored as given.
        /// </summary>
        private System.Nullable<decimal> _fattoreConversione;
        /// <summary>
        /// Fattore conversione
        /// </summary>
        [DataMember]
        [WellFormedNumber(10,5)]
        public System.Nullable<decimal> FattoreConversione
        {
            get
            {
                return _fattoreConversione;
            }
            set
            {
                if (!object.Equals(value, _fattoreConversione))
                {
                    OnPropertyChanging("FattoreConversione");
                    _fattoreConversione = value;
                    OnPropertyChanged("FattoreConversione");
                }
            }
        }
        /// <summary>
        /// Held as a nullable decimal with WellFormedNumber(1,0) rather than as a bool. The type
        /// itself therefore allows values such as 2 or 0.5 and also null, a third state besides 0
        /// and 1.
        /// </summary>
        private System.Nullable<decimal> _flagPrezzoBVM;
        /// <summary>
        /// Flag Prezzo BVM
        /// </summary>
        [DataMember]
        [WellFormedNumber(1,0)]
        public System.Nullable<decimal> FlagPrezzoBVM
        {
            get
            {
                return _flagPrezzoBVM;
            }
            set
            {
                if (!object.Equals(value, _flagPrezzoBVM))
                {
                    OnPropertyChanging("FlagPrezzoBVM");
                    _flagPrezzoBVM = value;
                    OnPropertyChanged("FlagPrezzoBVM");
                }
            }
        }
        /// <summary>
        /// Amount counterpart to PercentualeProvvigione: this one carries (17,6), the percentage
        /// carries (6,3).
        /// </summary>
        private System.Nullable<decimal> _importoProvvigione;
        /// <summary>
        /// Provvigione Articolo
        /// </summary>
        [DataMember]
        [WellFormedNumber(17,6)]
        public System.Nullable<decimal> ImportoProvvigione
        {
            get
            {
                return _importoProvvigione;
            }
            set
            {
                if (!object.Equals(value, _importoProvvigione))
                {
                    OnPropertyChanging("ImportoProvvigione");
                    _importoProvvigione = value;
                    OnPropertyChanged("ImportoProvvigione");
                }
            }
        }
        /// <summary>
        /// Stores one of the codes listed in the summary as a decimal with WellFormedNumber(2,0).
        /// The setter accepts any decimal, so 16 or 3.5 is stored unless later validation rejects
        /// it.
        /// </summary>
        private System.Nullable<decimal> _indicatoreCalcoloPrezzo1;
        /// <summary>
        /// Indicatore Calcolo prezzo: 1. Listino Pubblico 2. Listino Netto 3. Costo Ultimo 4. Costo Medio 5. Costo Standard 6. Manuale 7. Costo Sostituzione 8. Costo FIFO 9. Costo LIFO 10. Costo Dramma 11. Costo Comodato 12. Costo Omaggio 13. Listino Conto Deposito 14. Listino Conto Visione 15. Valore Libero
        /// </summary>
        [DataMember]
        [WellFormedNumber(2,0)]
        public System.Nullable<decimal> IndicatoreCalcoloPrezzo1
        {
            get
            {
                return _indicatoreCalcoloPrezzo1;
            }
            set
            {
                if (!object.Equals(value, _indicatoreCalcoloPrezzo1))
                {
                    OnPropertyChanging("IndicatoreCalcoloPrezzo1");
                    _indicatoreCalcoloPrezzo1 = value;
                    OnPropertyChanged("IndicatoreCalcoloPrezzo1");
                }
            }
        }
        /// <summary>
        /// Uses the same code list as IndicatoreCalcoloPrezzo1 but is stored and notified
        /// independently.
        /// </summary>
        private System.Nullable<decimal> _indicatoreCalcoloPrezzo2;
        /// <summary>
        /// Indicatore Calcolo prezzo: 1. Listino Pubblico 2. Listino Netto 3. Costo Ultimo 4. Costo Medio 5. Costo Standard 6. Manuale 7. Costo Sostituzione 8. Costo FIFO 9. Costo LIFO 10. Costo Dramma 11. Costo Comodato 12. Costo Omaggio 13. Listino Conto Deposito 14. Listino Conto Visione 15. Valore Libero
        /// </summary>
        [DataMember]
        [WellFormedNumber(2,0)]
        public System.Nullable<decimal> IndicatoreCalcoloPrezzo2
        {
            get
            {
                return _indicatoreCalcoloPrezzo2;
            }
            set
            {
                if (!object.Equals(value, _indicatoreCalcoloPrezzo2))
                {
                    OnPropertyChanging("IndicatoreCalcoloPrezzo2");
                    _indicatoreCalcoloPrezzo2 = value;
                    OnPropertyChanged("IndicatoreCalcoloPrezzo2");
                }
            }
        }
        /// <summary>
        /// Holds one of the quantity codes from the summary. Nothing in this class checks the value
        /// against that list.
        /// </summary>
        private System.Nullable<decimal> _indicatoreCalcoloQuantita1;
        /// <summary>
        /// Indicatore Calcolo quantità: 1. Quantità Predefinita Articolo 2. Quantità Sconti/Maggiorazioni Scaglioni 3. Contratti 4. Quantità Offerta 5. Quantità Prezzo Confezionamento Personalizzato 6. Quantità BVM
        /// </summary>
        [DataMember]
        [WellFormedNumber(2,0)]
        public System.Nullable<decimal> IndicatoreCalcoloQuantita1
        {
            get
            {
                return _indicatoreCalcoloQuantita1;
            }
            set
            {
                if (!object.Equals(value, _indicatoreCalcoloQuantita1))
                {
                    OnPropertyChanging("IndicatoreCalcoloQuantita1");
                    _indicatoreCalcoloQuantita1 = value;
                    OnPropertyChanged("IndicatoreCalcoloQuantita1");
                }
            }
        }
        /// <summary>
        /// Set independently of IndicatoreCalcoloQuantita1; the two may hold the same code.
        /// </summary>
        private System.Nullable<decimal> _indicatoreCalcoloQuantita2;
        /// <summary>
        /// Indicatore Calcolo quantità: 1. Quantità Predefinita Articolo 2. Quantità Sconti/Maggiorazioni Scaglioni 3. Contratti 4. Quantità Offerta 5. Quantità Prezzo Confezionamento Personalizzato 6. Quantità BVM
        /// </summary>
        [DataMember]
        [WellFormedNumber(2,0)]
        public System.Nullable<decimal> IndicatoreCalcoloQuantita2
        {
            get
            {
                return _indicatoreCalcoloQuantita2;
            }
            set
            {
                if (!object.Equals(value, _indicatoreCalcoloQuantita2))
                {
                    OnPropertyChanging("IndicatoreCalcoloQuantita2");
                    _indicatoreCalcoloQuantita2 = value;
                    OnPropertyChanged("IndicatoreCalcoloQuantita2");
                }
            }
        }
        /// <summary>
        /// Documented codes run from 1 to 3 and the declared format is (2,0). The setter itself
        /// stores any decimal, including null.
        /// </summary>
        private System.Nullable<decimal> _indicatoreGestionePrezzo;
        /// <summary>
        /// Indicatore gestione prezzo: 1. Solo prezzi listino 2. Solo prezzi contratto 3. Contratti :listini
        /// </summary>
        [DataMember]
        [WellFormedNumber(2,0)]
        public System.Nullable<decimal> IndicatoreGestionePrezzo
        {
            get
            {
                return _indicatoreGestionePrezzo;
            }
            set
            {
                if (!object.Equals(value, _indicatoreGestionePrezzo))
                {
                    OnPropertyChanging("IndicatoreGestionePrezzo");
                    _indicatoreGestionePrezzo = value;
                    OnPropertyChanged("IndicatoreGestionePrezzo");
                }
            }
        }
        /// <summary>
        /// A second flag held as a decimal with WellFormedNumber(1,0), like FlagPrezzoBVM. No other
        /// setter in the class changes it when a price changes.
        /// </summary>
        private System.Nullable<decimal> _listinoVariato;
        /// <summary>
        /// Flag listino variato
        /// </summary>
        [DataMember]
        [WellFormedNumber(1,0)]
        public System.Nullable<decimal> ListinoVariato
        {
            get
            {
                return _listinoVariato;
            }
            set
            {
                if (!object.Equals(value, _listinoVariato))
                {
                    OnPropertyChanging("ListinoVariato");
                    _listinoVariato = value;
                    OnPropertyChanged("ListinoVariato");
                }
            }
        }
        /// <summary>
        /// WellFormedNumber(6,3), the same arguments as the six Sconto values and the two
        /// percentage fields for commission.
        /// </summary>
        private System.Nullable<decimal> _maggiorazione1;
        /// <summary>
        /// Maggiorazione 1
        /// </summary>
        [DataMember]
        [WellFormedNumber(6,3)]
        public System.Nullable<decimal> Maggiorazione1
        {
            get
            {
                return _maggiorazione1;
            }
            set
            {
                if (!object.Equals(value, _maggiorazione1))
                {
                    OnPropertyChanging("Maggiorazione1");
                    _maggiorazione1 = value;
                    OnPropertyChanged("Maggiorazione1");
                }
            }
        }
        /// <summary>
        /// Independent of Maggiorazione1; the class does not combine the two.
        /// </summary>
        private System.Nullable<decimal> _maggiorazione2;
        /// <summary>
        /// Maggiorazione 2
        /// </summary>
        [DataMember]
        [WellFormedNumber(6,3)]
        public System.Nullable<decimal> Maggiorazione2
        {
            get
            {
                return _maggiorazione2;
            }
            set
            {
                if (!object.Equals(value, _maggiorazione2))
                {
                    OnPropertyChanging("Maggiorazione2");
                    _maggiorazione2 = value;
                    OnPropertyChanged("Maggiorazione2");
                }
            }
        }
        /// <summary>
        /// Amount counterpart to the percentage values, declared with (17,6) like ScontoImporto.
        /// </summary>
        private System.Nullable<decimal> _maggiorazioneImporto;
        /// <summary>
        /// Maggiorazione Importo
        /// </summary>
        [DataMember]
        [WellFormedNumber(17,6)]
        public System.Nullable<decimal> MaggiorazioneImporto
        {
            get
            {
                return _maggiorazioneImporto;
            }
            set
            {
                if (!object.Equals(value, _maggiorazioneImporto))
                {
                    OnPropertyChanging("MaggiorazioneImporto");
                    _maggiorazioneImporto = value;
                    OnPropertyChanged("MaggiorazioneImporto");
                }
            }
        }
        /// <summary>
        /// Longer text limit than the code fields: MaxTextLength(40) against 10. As with those
        /// fields, the setter stores longer text without truncating it.
        /// </summary>
        private string _note;
        /// <summary>
        /// Note
        /// </summary>
        [DataMember]
        [MaxTextLength(40)]
        public string Note
        {
            get
            {
                return _note;
            }
            set
            {
                if (!object.Equals(value, _note))
                {
                    OnPropertyChanging("Note");
                    _note = value;
                    OnPropertyChanged("Note");
                }
            }
        }
        /// <summary>
        /// WellFormedNumber(3,0), the same arguments as NumeroListinoUtilizzato and the key
        /// TipoListinoElaborato. Here it is nullable and plays no part in equality.
        /// </summary>
        private System.Nullable<decimal> _numeroListino;
        /// <summary>
        /// Numero listino
        /// </summary>
        [DataMember]
        [WellFormedNumber(3,0)]
        public System.Nullable<decimal> NumeroListino
        {
            get
            {
                return _numeroListino;
            }
            set
            {
                if (!object.Equals(value, _numeroListino))
                {
                    OnPropertyChanging("NumeroListino");
                    _numeroListino = value;
                    OnPropertyChanged("NumeroListino");
                }
            }
        }
        /// <summary>
        /// A separate value from NumeroListino; setting one never changes the other.
        /// </summary>
        private System.Nullable<decimal> _numeroListinoUtilizzato;
        /// <summary>
        /// Numero listino preferenziale utilizzato
        /// </summary>
        [DataMember]
        [WellFormedNumber(3,0)]
        public System.Nullable<decimal> NumeroListinoUtilizzato
        {
            get
            {
                return _numeroListinoUtilizzato;
            }
            set
            {
                if (!object.Equals(value, _numeroListinoUtilizzato))
                {
                    OnPropertyChanging("NumeroListinoUtilizzato");
                    _numeroListinoUtilizzato = value;
                    OnPropertyChanged("NumeroListinoUtilizzato");
                }
            }
        }
        /// <summary>
        /// The name is spelled NumerPagina, and the matching Informations constant and notification
        /// literal use the same spelling, so it must stay consistent across all three.
        /// </summary>
        private System.Nullable<decimal> _numerPaginaStampaListino;
        /// <summary>
        /// Numero Pagina Stampa Listino Cliente
        /// </summary>
        [DataMember]
        [WellFormedNumber(5,0)]
        public System.Nullable<decimal> NumerPaginaStampaListino
        {
            get
            {
                return _numerPaginaStampaListino;
            }
            set
            {
                if (!object.Equals(value, _numerPaginaStampaListino))
                {
                    OnPropertyChanging("NumerPaginaStampaListino");
                    _numerPaginaStampaListino = value;
                    OnPropertyChanged("NumerPaginaStampaListino");
                }
            }
        }
        /// <summary>
        /// Percentage counterpart of ImportoProvvigione, declared with (6,3).
        /// </summary>
        private System.Nullable<decimal> _percentualeProvvigione;
        /// <summary>
        /// Provvigione Percentuale
        /// </summary>
        [DataMember]
        [WellFormedNumber(6,3)]
        public System.Nullable<decimal> PercentualeProvvigione
        {
            get
            {
                return _percentualeProvvigione;
            }
            set
            {
                if (!object.Equals(value, _percentualeProvvigione))
                {
                    OnPropertyChanging("PercentualeProvvigione");
                    _percentualeProvvigione = value;
                    OnPropertyChanged("PercentualeProvvigione");
                }
            }
        }
        /// <summary>
        /// The only field declared with WellFormedNumber(7,3). It is one digit wider than the (6,3)
        /// percentage fields, though the setter enforces neither.
        /// </summary>
        private System.Nullable<decimal> _percentualeRicaricoDelta;
        /// <summary>
        /// Percentuale
        /// </summary>
        [DataMember]
        [WellFormedNumber(7,3)]
        public System.Nullable<decimal> PercentualeRicaricoDelta
        {
            get
            {
                return _percentualeRicaricoDelta;
            }
            set
            {
                if (!object.Equals(value, _percentualeRicaricoDelta))
                {
                    OnPropertyChanging("PercentualeRicaricoDelta");
                    _percentualeRicaricoDelta = value;
                    OnPropertyChanged("PercentualeRicaricoDelta");
                }
            }
        }
        /// <summary>
        /// Nullable amount with (17,6). The class does not derive it from PrezzoNetto, PrezzoLordo
        /// or any VAT value.
        /// </summary>
        private System.Nullable<decimal> _prezzoIvaCompresa;
        /// <summary>
        /// Prezzo no listino Iva Compresa
        /// </summary>
        [DataMember]
        [WellFormedNumber(17,6)]
        public System.Nullable<decimal> PrezzoIvaCompresa
        {
            get
            {
                return _prezzoIvaCompresa;
            }
            set
            {
                if (!object.Equals(value, _prezzoIvaCompresa))
                {
                    OnPropertyChanging("PrezzoIvaCompresa");
                    _prezzoIvaCompresa = value;
                    OnPropertyChanged("PrezzoIvaCompresa");
                }
            }
        }
        /// <summary>
        /// Stored independently of PrezzoNetto. Setting one never recalculates the other, so
        /// keeping them consistent is the caller's job.
        /// </summary>
        private System.Nullable<decimal> _prezzoLordo;
        /// <summary>
        /// Prezzo Lordo
        /// </summary>
        [DataMember]
        [WellFormedNumber(17,6)]
        public System.Nullable<decimal> PrezzoLordo
        {
            get
            {
                return _prezzoLordo;
            }
            set
            {
                if (!object.Equals(value, _prezzoLordo))
                {
                    OnPropertyChanging("PrezzoLordo");
                    _prezzoLordo = value;
                    OnPropertyChanged("PrezzoLordo");
                }
            }
        }
        /// <summary>
        /// The second-list counterpart of PrezzoLordo, with the same attribute and null default.
        /// </summary>
        private System.Nullable<decimal> _prezzoLordo2;
        /// <summary>
        /// Prezzo Lordo listino 2
        /// </summary>
        [DataMember]
        [WellFormedNumber(17,6)]
        public System.Nullable<decimal> PrezzoLordo2
        {
            get
            {
                return _prezzoLordo2;
            }
            set
            {
                if (!object.Equals(value, _prezzoLordo2))
                {
                    OnPropertyChanging("PrezzoLordo2");
                    _prezzoLordo2 = value;
                    OnPropertyChanged("PrezzoLordo2");
                }
            }
        }
        /// <summary>
        /// Its notification name keeps the CF suffix, so listeners must filter on PrezzoLordoCF,
        /// not PrezzoLordo.
        /// </summary>
        private System.Nullable<decimal> _prezzoLordoCF;
        /// <summary>
        /// Prezzo Lordo condizioni di pagamento S per forza nella get senza suffisso
        /// </summary>
        [DataMember]
        [WellFormedNumber(17,6)]
        public System.Nullable<decimal> PrezzoLordoCF
        {
            get
            {
                return _prezzoLordoCF;
            }
            set
            {
                if (!object.Equals(value, _prezzoLordoCF))
                {
                    OnPropertyChanging("PrezzoLordoCF");
                    _prezzoLordoCF = value;
                    OnPropertyChanged("PrezzoLordoCF");
                }
            }
        }
        /// <summary>
        /// Assigning 10.000000m while 10m is stored changes nothing and raises no event, by decimal
        /// value equality.
        /// </summary>
        private System.Nullable<decimal> _prezzoNetto;
        /// <summary>
        /// Prezzo Netto
        /// </summary>
        [DataMember]
        [WellFormedNumber(17,6)]
        public System.Nullable<decimal> PrezzoNetto
        {
            get
            {
                return _prezzoNetto;
            }
            set
            {
                if (!object.Equals(value, _prezzoNetto))
                {
                    OnPropertyChanging("PrezzoNetto");
                    _prezzoNetto = value;
                    OnPropertyChanged("PrezzoNetto");
                }
            }
        }
        /// <summary>
        /// The second-list counterpart of PrezzoNetto, independent of PrezzoLordo2.
        /// </summary>
        private System.Nullable<decimal> _prezzoNetto2;
        /// <summary>
        /// Prezzo Netto listino 2
        /// </summary>
        [DataMember]
        [WellFormedNumber(17,6)]
        public System.Nullable<decimal> PrezzoNetto2
        {
            get
            {
                return _prezzoNetto2;
            }
            set
            {
                if (!object.Equals(value, _prezzoNetto2))
                {
                    OnPropertyChanging("PrezzoNetto2");
                    _prezzoNetto2 = value;
                    OnPropertyChanged("PrezzoNetto2");
                }
            }
        }
        /// <summary>
        /// Uses the CF suffix in its notification name, as PrezzoLordoCF does.
        /// </summary>
        private System.Nullable<decimal> _prezzoNettoCF;
        /// <summary>
        /// Prezzo Netto condizioni di pagamento S per forza nella get senza suffisso
        /// </summary>
        [DataMember]
        [WellFormedNumber(17,6)]
        public System.Nullable<decimal> PrezzoNettoCF
        {
            get
            {
                return _prezzoNettoCF;
            }
            set
            {
                if (!object.Equals(value, _prezzoNettoCF))
                {
                    OnPropertyChanging("PrezzoNettoCF");
                    _prezzoNettoCF = value;
                    OnPropertyChanged("PrezzoNettoCF");
                }
            }
        }
        /// <summary>
        /// First of six discount values, all WellFormedNumber(6,3). The class applies none of them
        /// to any price.
        /// </summary>
        private System.Nullable<decimal> _sconto1;
        /// <summary>
        /// Sconto 1
        /// </summary>
        [DataMember]
        [WellFormedNumber(6,3)]
        public System.Nullable<decimal> Sconto1
        {
            get
            {
                return _sconto1;
            }
            set
            {
                if (!object.Equals(value, _sconto1))
                {
                    OnPropertyChanging("Sconto1");
                    _sconto1 = value;
                    OnPropertyChanged("Sconto1");
                }
            }
        }
        /// <summary>
        /// Set and notified without regard to Sconto1; the order in which discounts are assigned
        /// does not matter here.
        /// </summary>
        private System.Nullable<decimal> _sconto2;
        /// <summary>
        /// Sconto 2
        /// </summary>
        [DataMember]
        [WellFormedNumber(6,3)]
        public System.Nullable<decimal> Sconto2
        {
            get
            {
                return _sconto2;
            }
            set
            {
                if (!object.Equals(value, _sconto2))
                {
                    OnPropertyChanging("Sconto2");
                    _sconto2 = value;
                    OnPropertyChanged("Sconto2");
                }
            }
        }
        /// <summary>
        /// Null and 0m remain different states, so clearing a zero discount to null still fires
        /// both notifications.
        /// </summary>
        private System.Nullable<decimal> _sconto3;
        /// <summary>
        /// Sconto 3
        /// </summary>
        [DataMember]
        [WellFormedNumber(6,3)]
        public System.Nullable<decimal> Sconto3
        {
            get
            {
                return _sconto3;
            }
            set
            {
                if (!object.Equals(value, _sconto3))
                {
                    OnPropertyChanging("Sconto3");
                    _sconto3 = value;
                    OnPropertyChanged("Sconto3");
                }
            }
        }
        /// <summary>
        /// Same pattern as the other discounts: no range check, so negative values are stored.
        /// </summary>
        private System.Nullable<decimal> _sconto4;
        /// <summary>
        /// Sconto 4
        /// </summary>
        [DataMember]
        [WellFormedNumber(6,3)]
        public System.Nullable<decimal> Sconto4
        {
            get
            {
                return _sconto4;
            }
            set
            {
                if (!object.Equals(value, _sconto4))
                {
                    OnPropertyChanging("Sconto4");
                    _sconto4 = value;
                    OnPropertyChanged("Sconto4");
                }
            }
        }
        /// <summary>
        /// Reads back exactly as assigned, with no rounding to three decimals.
        /// </summary>
        private System.Nullable<decimal> _sconto5;
        /// <summary>
        /// Sconto 5
        /// </summary>
        [DataMember]
        [WellFormedNumber(6,3)]
        public System.Nullable<decimal> Sconto5
        {
            get
            {
                return _sconto5;
            }
            set
            {
                if (!object.Equals(value, _sconto5))
                {
                    OnPropertyChanging("Sconto5");
                    _sconto5 = value;
                    OnPropertyChanged("Sconto5");
                }
            }
        }
        /// <summary>
        /// The last of the six percentage discounts. ScontoImporto holds the amount form.
        /// </summary>
        private System.Nullable<decimal> _sconto6;
        /// <summary>
        /// Sconto 6
        /// </summary>
        [DataMember]
        [WellFormedNumber(6,3)]
        public System.Nullable<decimal> Sconto6
        {
            get
            {
                return _sconto6;
            }
            set
            {
                if (!object.Equals(value, _sconto6))
                {
                    OnPropertyChanging("Sconto6");
                    _sconto6 = value;
                    OnPropertyChanged("Sconto6");
                }
            }
        }
        /// <summary>
        /// Amount-based discount with (17,6), kept separate from the six percentage values.
        /// </summary>
        private System.Nullable<decimal> _scontoImporto;
        /// <summary>
        /// Sconto Importo
        /// </summary>
        [DataMember]
        [WellFormedNumber(17,6)]
        public System.Nullable<decimal> ScontoImporto
        {
            get
            {
                return _scontoImporto;
            }
            set
            {
                if (!object.Equals(value, _scontoImporto))
                {
                    OnPropertyChanging("ScontoImporto");
                    _scontoImporto = value;
                    OnPropertyChanged("ScontoImporto");
                }
            }
        }
        /// <summary>
        /// Summary codes are 0, 10 and 20, but the setter accepts any decimal or null. Because the
        /// field starts as null, a new instance reads as having no state, not as 0.
        /// </summary>
        private System.Nullable<decimal> _stato;
        /// <summary>
        /// Stato Listino (0=effettivo, 10=per ciclo magazzino, 20=per simulazione)
        /// </summary>
        [DataMember]
        [WellFormedNumber(2,0)]
        public System.Nullable<decimal> Stato
        {
            get
            {
                return _stato;
            }
            set
            {
                if (!object.Equals(value, _stato))
                {
                    OnPropertyChanging("Stato");
                    _stato = value;
                    OnPropertyChanged("Stato");
                }
            }
        }
        /// <summary>
        /// A 10-character code field like CodiceCampagna. Equality of strings here is by content
        /// and is case-sensitive, so ABC and abc count as a change.
        /// </summary>
        private string _tabellaProvvigioniSconti;
        /// <summary>
        /// Codice tabella provvigione/sconto sede
        /// </summary>
        [DataMember]
        [MaxTextLength(10)]
        public string TabellaProvvigioniSconti
        {
            get
            {
                return _tabellaProvvigioniSconti;
            }
            set
            {
                if (!object.Equals(value, _tabellaProvvigioniSconti))
                {
                    OnPropertyChanging("TabellaProvvigioniSconti");
                    _tabellaProvvigioniSconti = value;
                    OnPropertyChanged("TabellaProvvigioniSconti");
                }
            }
        }
        /// <summary>
        /// The only non-nullable value and the entity key. It defaults to 0m, and Equals and
        /// GetHashCode use it. Changing it on an instance already stored in a hash-based collection
        /// leaves the instance in the wrong bucket, so it can no longer be found there.
        /// </summary>
        private decimal _tipoListinoElaborato;
        /// <summary>
        /// Tipologia listino da valorizzare Aly dalla 7.00.01 si aggiunge il codice 133 per il listino vendita
        /// </summary>
        [DataMember]
        [WellFormedNumber(3,0)]
        public decimal TipoListinoElaborato
        {
            get
            {
                return _tipoListinoElaborato;
            }
            set
            {
                // Boxes two plain decimals. The comparison is by value, so 5m and 5.0m count as
                // the same key and no notification fires.
                if (!object.Equals(value, _tipoListinoElaborato))
                {
                    OnPropertyChanging("TipoListinoElaborato");
                    _tipoListinoElaborato = value;
                    OnPropertyChanged("TipoListinoElaborato");
                }
            }
        }
        /// <summary>
        /// Nullable code with (2,0); nothing in the class interprets it.
        /// </summary>
        private System.Nullable<decimal> _tipoVariazioneListino;
        /// <summary>
        /// Tipo Variazione Listino da Visualizzare
        /// </summary>
        [DataMember]
        [WellFormedNumber(2,0)]
        public System.Nullable<decimal> TipoVariazioneListino
        {
            get
            {
                return _tipoVariazioneListino;
            }
            set
            {
                if (!object.Equals(value, _tipoVariazioneListino))
                {
                    OnPropertyChanging("TipoVariazioneListino");
                    _tipoVariazioneListino = value;
                    OnPropertyChanged("TipoVariazioneListino");
                }
            }
        }
        /// <summary>
        /// The only string field without a MaxTextLength attribute, so no length limit is declared
        /// for it.
        /// </summary>
        private string _uMCF;
        /// <summary>
        /// Prezzo UM Contenuto S per forza nella get senza suffisso
        /// </summary>
        [DataMember]
        public string UMCF
        {
            get
            {
                return _uMCF;
            }
            set
            {
                if (!object.Equals(value, _uMCF))
                {
                    OnPropertyChanging("UMCF");
                    _uMCF = value;
                    OnPropertyChanged("UMCF");
                }
            }
        }
        /// <summary>
        /// A nullable code with WellFormedNumber(2,0), set independently of UnitaMisura.
        /// </summary>
        private System.Nullable<decimal> _uMPers;
        /// <summary>
        /// UM Personalizzata
        /// </summary>
        [DataMember]
        [WellFormedNumber(2,0)]
        public System.Nullable<decimal> UMPers
        {
            get
            {
                return _uMPers;
            }
            set
            {
                if (!object.Equals(value, _uMPers))
                {
                    OnPropertyChanging("UMPers");
                    _uMPers = value;
                    OnPropertyChanged("UMPers");
                }
            }
        }
        /// <summary>
        /// Has the same declaration as UMPers, but the class never relates the two units.
        /// </summary>
        private System.Nullable<decimal> _unitaMisura;
        /// <summary>
        /// UM di riferimento articolo
        /// </summary>
        [DataMember]
        [WellFormedNumber(2,0)]
        public System.Nullable<decimal> UnitaMisura
        {
            get
            {
                return _unitaMisura;
            }
            set
            {
                if (!object.Equals(value, _unitaMisura))
                {
                    OnPropertyChanging("UnitaMisura");
                    _unitaMisura = value;
                    OnPropertyChanged("UnitaMisura");
                }
            }
        }
        /// <summary>
        /// The price indicator lists name a Valore Libero option (15). This class stores this
        /// amount without checking either indicator.
        /// </summary>
        private System.Nullable<decimal> _valoreLibero;
        /// <summary>
        /// Valore libero
        /// </summary>
        [DataMember]
        [WellFormedNumber(17,6)]
        public System.Nullable<decimal> ValoreLibero
        {
            get
            {
                return _valoreLibero;
            }
            set
            {
                if (!object.Equals(value, _valoreLibero))
                {
                    OnPropertyChanging("ValoreLibero");
                    _valoreLibero = value;
                    OnPropertyChanged("ValoreLibero");
                }
            }
        }
        #endregion
        #region IEntityWithTypedKey<RicalcoloPrezziMGKey> Members
        /// <summary>
        /// Typed view of the key provided by the base interface. It is read-only, so changing the
        /// key means setting TipoListinoElaborato on the entity or on the key itself.
        /// </summary>
        public RicalcoloPrezziMGKey CurrentKey
        {
            // Reaches the base implementation through an explicit IEntityWithKey cast and then
            // casts the result. Null passes through as null, but a key of another type would throw
            // InvalidCastException.
            get { return (RicalcoloPrezziMGKey)(((IEntityWithKey)this).CurrentKey); }
        }
        #endregion

        /// <summary>
        /// Key object for this entity. It can hold TipoListinoElaborato itself or, once it has an
        /// owning entity, read and write that entity's value.
        /// </summary>
        [DataContract(IsReference = true)]
        public class RicalcoloPrezziMGKey : BaseKey
        {
            #region Key Properties
            /// <summary>
            /// Local copy used only while the key has no EntityOwner. When attached, the getter
            /// ignores it.
            /// </summary>
            private decimal _tipoListinoElaborato;
            /// <summary>
            /// The getter's result is what gets serialized, so an attached key serializes the
            /// owner's current value and not the local copy.
            /// </summary>
            [DataMember]
            public decimal TipoListinoElaborato
            {
                get
                {
                    // Attached keys always report the entity's live value. For example, if the
                    // entity's TipoListinoElaborato changes from 3 to 7, this getter returns 7
                    // even though the local copy may still hold 3.
                    if (EntityOwner != null)
                    {
                        // Direct cast of the owner. An owner of another entity type would throw
                        // InvalidCastException here.
                        return ((RicalcoloPrezziMG)EntityOwner).TipoListinoElaborato;
                    }
                    // Detached path, reached for a key made by the parameterless constructor
                    // unless the base assigns an owner. It returns 0m until a value is set.
                    return this._tipoListinoElaborato;
                }
                set
                {
                    // Always updates the local copy first, so the value survives if the key is
                    // later used without an owner.
                    _tipoListinoElaborato = value;
                    // When attached, the assignment also goes through the entity's property
                    // setter. That raises the entity's change notifications and alters the
                    // entity's equality and hash.
                    if (EntityOwner != null)
                    {
                        ((RicalcoloPrezziMG)EntityOwner).TipoListinoElaborato = value;
                    }
                }
            }
            #endregion Key Properties

            /// <summary>
            /// Parameterless form, used by CreateKey() and by serialization. Whether it ends up
            /// attached depends on BaseKey.
            /// </summary>
            public RicalcoloPrezziMGKey() : base() { }

            /// <summary>
            /// Hands the entity to BaseKey. The TipoListinoElaborato getter and setter depend on
            /// BaseKey exposing it as EntityOwner.
            /// </summary>
            public RicalcoloPrezziMGKey(RicalcoloPrezziMG currentEntity)
                : base(currentEntity)
            { }

        }

        /// <summary>
        /// Returns a new key that is not linked to this instance by anything in the shown code.
        /// </summary>
        public override IEntityKey CreateKey()
        {
            return new RicalcoloPrezziMGKey();
        }

        /// <summary>
        /// Casts the argument before building the key, so passing an entity of another type throws
        /// InvalidCastException before any key exists.
        /// </summary>
        public override IEntityKey CreateKey(IEntity currentEntity)
        {
            return new RicalcoloPrezziMGKey((RicalcoloPrezziMG)currentEntity);
        }
        

        #region equals and gethashcode

        /// <summary>
        /// Equality runs in stages: the base check, then the key value, then the base hook for
        /// added items, then an optional extension. Any false result stops the sequence.
        /// </summary>
        public override bool Equals(object obj)
        {
            // A base mismatch, for example a null obj, returns false before the cast below, so the
            // cast only runs after the base has accepted obj.
            if (!base.Equals(obj)) return false;

            // A direct cast, which throws InvalidCastException if base.Equals accepted an object
            // of another type.
            RicalcoloPrezziMG other = (RicalcoloPrezziMG)obj;

            // Two entities with TipoListinoElaborato 4m and 4.00m pass this step, because the
            // boxed decimals compare by value.
            if (!object.Equals(TipoListinoElaborato, other.TipoListinoElaborato)) return false;

            // A base hook that receives the other entity. Its false result ends the comparison
            // before any extension is consulted.
            if (!CustomEqualityEvaluationForAddedItems(other))
                return false;

            // Non-null only when the runtime type implements ICanExtendEntityEquals for this
            // entity, for example a subclass adding its own comparison.
            ICanExtendEntityEquals<RicalcoloPrezziMG> zthis = this as ICanExtendEntityEquals<RicalcoloPrezziMG>;

            // Without an extension, equality is fully decided by the base check, the key value and
            // the added-items hook.
            if (zthis == null) return true;

            return zthis.ExtendEquals(other);
        }

        /// <summary>
        /// Hashes only the key value and the optional extension, which keeps it consistent with
        /// Equals: entities that compare equal share the key and so the same base hash.
        /// </summary>
        public override int GetHashCode()
        {
            // decimal hashing is by value, so 4m and 4.00m hash alike, matching their equality
            // above.
            int hash = TipoListinoElaborato.GetHashCode();

            ICanExtendEntityEquals<RicalcoloPrezziMG> zthis = this as ICanExtendEntityEquals<RicalcoloPrezziMG>;

            if (zthis == null) return hash;

            // XOR mixes in the extension hash. An extension returning 0 leaves the hash equal to
            // the key's hash.
            return hash ^ zthis.ExtendGetHashCode();
        }

        /// <summary>
        /// Value equality, not reference equality. Two distinct instances that pass Equals compare
        /// as ==.
        /// </summary>
        public static bool operator ==(RicalcoloPrezziMG obj, RicalcoloPrezziMG other)
        {
            // Casting to object avoids calling this operator recursively. null == null gives true,
            // and null == entity gives false.
            if ((object)obj == null)
                return ((object)other == null);

            // A non-null left side delegates to Equals. For entity == null, the result comes from
            // base.Equals(null) through the first check in Equals.
            return obj.Equals(other);
        }

        public static bool operator !=(RicalcoloPrezziMG obj, RicalcoloPrezziMG other)
        {
            // Defined as the exact negation of ==, so the two operators always agree, including
            // the null cases.
            return !(obj == other);
        }

        #endregion
    }
}	
