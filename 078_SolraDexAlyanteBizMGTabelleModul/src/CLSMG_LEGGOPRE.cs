/*
 * Declares a disposable property bag for a price and commission lookup, with a few recordset
 * properties and a connection. Its properties are grouped by the existing comments into inputs
 * (ditta, date, listino timing, priority kind, article, counterpart, quantities, currency,
 * deposit) and outputs (prices, discounts, markups, commissions, audit data). The five methods
 * take no arguments and return nothing, so whatever they read or produce has to pass through these
 * properties. Most values are typed Object, so only the enum-typed properties restrict what can be
 * assigned.
 */
using System;

using SolraDex.AlyCE.Interop;

namespace SolraDex.Alyante.Biz.MG_TabelleModulo
{
    /// <summary>
    /// Extends IDisposable, so callers should dispose an instance once they are done with it.
    /// </summary>
    interface CLSMG_LEGGOPRE : IDisposable
    {
        object CallingObject { get; set; }
        IRecordset ADORecordsetPriorita { get; set; }

        // Parametri in ingresso
        Object Ditta { get; set; }
        Object DataElaborazione { get; set; }

        // Listino in uso o a decorrere
        EnumTipoListino InUsoADecorrere { get; set; }
        // Ricerca priorita prezzi o provvigioni
        EnumTipoPriorita TipoPriorita { get; set; }
        Object CodiceArticolo { get; set; }
        Object CodiceOpzione { get; set; }
        // 0=cliente - 1=fornitore - 
        EnumTipoCF TipoCF { get; set; }
        /// <summary>
        /// The TipoCF enum also defines Produzione, ContoLavPass and ContoLavAtt (2 to 4), beyond
        /// the two values listed in the comment above.
        /// </summary>
        Object CodiceCF { get; set; }
        Object Destinatario { get; set; }
        Object CodiceArticoloCF { get; set; }
        Object NumeroListinoSelezionato { get; set; }
        Object Valuta { get; set; }
        Object Cambio { get; set; }
        Object Deposito { get; set; }
        /// <summary>
        /// Three quantity slots that mirror the three TipoQuantita values (1, 2, 3) and the three
        /// PrezzoLordo and PrezzoNetto variants.
        /// </summary>
        Object Quantita { get; set; }
        Object Quantita2 { get; set; }
        Object QuantitaCF { get; set; }
        // 1=quantita1 - 2=quantita2 - 3=quantita clifor 
        EnumTipoQuantita TipoQuantita { get; set; }
        Object TipoListinoFisso { get; set; }
        Object TuttiGliScaglioni { get; set; }

        // Recordset dei listini elaborati
        IRecordset ADORecordsetListiniElaborati { get; set; }

        // Parametri in Output
        EnumTabelleListini TipoListinoElaborato { get; set; }
        EnumTipoPrezzo TipoPrezzo { get; set; }
        Object NumeroListinoUtilizzato { get; set; }
        /// <summary>
        /// EnumIndUM starts at 1, so an unassigned value of 0 matches none of its members.
        /// </summary>
        EnumIndUM UnitaDiMisura { get; set; }
        EnumSiNo PrezzoIVACompresa { get; set; }
        Object PrezzoLordo { get; set; }
        Object PrezzoLordo2 { get; set; }
        Object PrezzoLordoCF { get; set; }
        /// <summary>
        /// There are six numbered percentage-style discount slots, plus a separate ScontoImporto.
        /// </summary>
        Object Sconto1 { get; set; }
        Object Sconto2 { get; set; }
        Object Sconto3 { get; set; }
        Object Sconto4 { get; set; }
        Object Sconto5 { get; set; }
        Object Sconto6 { get; set; }
        Object ScontoImporto { get; set; }
        Object Maggiorazione1 { get; set; }
        Object Maggiorazione2 { get; set; }
        Object MaggiorazioneImporto { get; set; }
        Object PrezzoNetto { get; set; }
        Object PrezzoNetto2 { get; set; }
        Object PrezzoNettoCF { get; set; }
        /// <summary>
        /// Values run from 0 to 2, and 0 means both manual and automatic updates are allowed.
        /// </summary>
        EnumAggiornamentoPrezzo AggiornamentoPrezzi { get; set; }
        Object PercentualeRicaricaDelta { get; set; }
        Object PercentualeProvvigione { get; set; }
        Object ImportoProvvigione { get; set; }
        Object TabellaProvvigioniSuSconti { get; set; }
        Object DataCreazione { get; set; }
        Object DataUltimoAggiornamento { get; set; }
        // 1=variato - 0=stato originale 
        EnumSiNo Variato { get; set; }
        // 0=manuale - 1=automatica 
        EnumTipoVariazione TipoVariazione { get; set; }
        Object DataStampa { get; set; }
        Object NumeroPagina { get; set; }
        // 1=si - 0=no 
        EnumSiNo ApplicazioniPersonalizzate { get; set; }
        Object ValoreLibero { get; set; }
        Object Note { get; set; }
        Object CodiceCampagna { get; set; }
        Object DaQuantita { get; set; }
        Object AQuantita { get; set; }

        /// <summary>
        /// The BVM block holds one base pair plus exactly ten numbered Variante/Moltiplicatore
        /// pairs; adding an eleventh means changing this interface and every implementer.
        /// </summary>
        bool PrezzoBaseVariantiMoltiplicatori { get; set; }
        Object BVMBase { get; set; }
        Object BVMMoltiplicatoreBase { get; set; }
        Object BVMVariante1 { get; set; }
        Object BVMMoltiplicatore1 { get; set; }
        Object BVMVariante2 { get; set; }
        Object BVMMoltiplicatore2 { get; set; }
        Object BVMVariante3 { get; set; }
        Object BVMMoltiplicatore3 { get; set; }
        Object BVMVariante4 { get; set; }
        Object BVMMoltiplicatore4 { get; set; }
        Object BVMVariante5 { get; set; }
        Object BVMMoltiplicatore5 { get; set; }
        Object BVMVariante6 { get; set; }
        Object BVMMoltiplicatore6 { get; set; }
        Object BVMVariante7 { get; set; }
        Object BVMMoltiplicatore7 { get; set; }
        Object BVMVariante8 { get; set; }
        Object BVMMoltiplicatore8 { get; set; }
        Object BVMVariante9 { get; set; }
        Object BVMMoltiplicatore9 { get; set; }
        Object BVMVariante10 { get; set; }
        Object BVMMoltiplicatore10 { get; set; }

        /// <summary>
        /// This is the same IConnection type as CLSCM_CONFCOMM.ConnectionADO but under a different
        /// name, so one property cannot satisfy both interfaces.
        /// </summary>
        IConnection ADOConnection { get; set; }
        Object iAttivoPassivo { get; set; }
        Object iUsoDecor { get; set; }
        Object CodFase { get; set; } 
        Object iFinoaQta { get; set; }
        Object iFinoaTempi { get; set; }
        
        Object Stato { get; set; }
        /// <summary>
        /// Interface members are public, so these m_ prefixed properties must be exposed publicly
        /// by implementers.
        /// </summary>
        Object m_UMPers { get; set; }
        Object m_UM { get; set; }
        Object m_UMCF { get; set; }
        Object m_IndGesPrezzo { get; set; }
        Object m_NumList { get; set; }
        Object m_FatConv { get; set; }

        Object m_IndCalcQta1 { get; set; }
        Object m_IndCalcQta2 { get; set; }

        Object m_IndCalcPre1 { get; set; }
        Object m_IndCalcPre2 { get; set; }

        /// <summary>
        /// None of these methods takes arguments or returns a value, so callers must set the input
        /// properties first and then read the outputs afterwards.
        /// </summary>
        void RecuperaPrezzoProvvigioni();
        void RecuperaListiniAttiviPerArticolo();
        void RicalcolaPrezzoNetto();
        void RicalcolaPrezzoDaBaseVariantiMoltiplicatori();
        void RecuperaListiniAttiviPerClienteFornitore();

    }
}
