using System;

namespace SolraDex.Alyante.CO_TabelleModulo
{
    
    
    /// <body>Tipo Numerazione</body>
    public class TipoNumerazioneCO
    {
        
        /// <fatext related="FETipoNumerazione">Fattura Vendita</fatext>
        public const int FatturaVendita = 1;
        
        /// <fatext related="FETipoNumerazione">Fattura Acquisto</fatext>
        public const int FatturaAcquisto = 2;
        
        /// <fatext related="FETipoNumerazione">Corrispettivi</fatext>
        public const int Corrispettivi = 3;
        
        /// <fatext related="FETipoNumerazione">N.Credito cli.</fatext>
        public const int NotaCreditoCliente = 4;
        
        /// <fatext related="FETipoNumerazione">N.Credito forn.</fatext>
        public const int NotaCreditoFornitore = 5;
        
        /// <fatext related="FETipoNumerazione">N.Debito cli.</fatext>
        public const int NotaDebitoCliente = 6;
        
        /// <fatext related="FETipoNumerazione">N.Debito for.</fatext>
        public const int NotaDebitoFornitore = 7;
        
        /// <fatext related="FETipoNumerazione">N.Variaz.cli.</fatext>
        public const int NotaVariazioneCliente = 8;
        
        /// <fatext related="FETipoNumerazione">N.Variaz.for.</fatext>
        public const int NotaVariazioneFornitore = 9;
        
        /// <fatext related="FETipoNumerazione">Autofatt./vendita</fatext>
        public const int AutofatturaVendita = 10;
        
        /// <fatext related="FETipoNumerazione">Autofatt./acquisto</fatext>
        public const int AutofatturaAcquisto = 11;
        
        /// <fatext related="FETipoNumerazione">Ricevute fiscali</fatext>
        public const int RicevutaFiscale = 12;
        
        /// <fatext related="FETipoNumerazione">Fattura/Ric.Fisc.Cli.</fatext>
        public const int FatturaRicevutaFiscaleCliente = 13;
        
        /// <fatext related="FETipoNumerazione">Fattura/Ric.Fisc.For.</fatext>
        public const int FatturaRicevutaFiscaleFornitore = 14;
        
        /// <fatext related="FETipoNumerazione">Scontrini fiscali</fatext>
        public const int ScontrinoFiscale = 15;
        
        /// <fatext related="FETipoNumerazione">DDT Uscita</fatext>
        public const int DocumentoDiTrasportoDiUscita = 16;
        
        /// <fatext related="FETipoNumerazione">D.Trasp.-Reso moce</fatext>
        public const int DocumentoDiTrasportoResoDaClienti = 17;
        
        /// <fatext related="FETipoNumerazione">D.Trasp.-Rientro mc.</fatext>
        public const int DocumentoDiTrasportoRientroMerceCLavClienti = 18;
        
        /// <fatext related="FETipoNumerazione">D.Trasp.-Rien.mc.cLF</fatext>
        public const int DocumentoDiTrasportoRientroMerceCLavFornitori = 19;
        
        /// <fatext related="FETipoNumerazione">D.Trasp.-Ri.mc.Cvis.</fatext>
        public const int DocumentoDiTrasportoRientroMerceClientiCVisione = 20;
        
        /// <fatext related="FETipoNumerazione">D.Trasp.-Ri.mc.Crip.</fatext>
        public const int DocumentoDiTrasportoRientroMerceClientiCRiparazione = 21;
        
        /// <fatext related="FETipoNumerazione">D.Trasp.-Ri.mc.Fvi.</fatext>
        public const int DocumentoDiTrasportoRientroMerceFornitoriCVisione = 22;
        
        /// <fatext related="FETipoNumerazione">D.Trasp.-Ri.mc.Frip.</fatext>
        public const int DocumentoDiTrasportoRientroMerceFornitoriCRiparazione = 23;
        
        /// <fatext related="FETipoNumerazione">BOLLA - Uscita</fatext>
        public const int BollaDiUscita = 24;
        
        /// <fatext related="FETipoNumerazione">Bolla - Reso moce</fatext>
        public const int BollaResoDaClienti = 25;
        
        /// <fatext related="FETipoNumerazione">Bolla - Rientro mc.</fatext>
        public const int BollaRientroMerceCLavClienti = 26;
        
        /// <fatext related="FETipoNumerazione">Bolla - Rientro m.clF</fatext>
        public const int BollaRientroMerceCLavFornitori = 27;
        
        /// <fatext related="FETipoNumerazione">Bolla - Rientro Cvis</fatext>
        public const int BollaRientroMerceClientiCVisione = 28;
        
        /// <fatext related="FETipoNumerazione">Bolla - Rientro Crip</fatext>
        public const int BollaRientroMerceClientiCRiparazione = 29;
        
        /// <fatext related="FETipoNumerazione">Bolla - Rientro Fvis</fatext>
        public const int BollaRientroMerceFornitoriCVisione = 30;
        
        /// <fatext related="FETipoNumerazione">Bolla - Rientro Frip</fatext>
        public const int BollaRientroMerceFornitoriCRiparazione = 31;
        
        /// <fatext related="FETipoNumerazione">Autobolla</fatext>
        public const int Autobolla = 32;
        
        /// <fatext related="FETipoNumerazione">Fattura pro-forma</fatext>
        public const int FatturaProforma = 33;
        
        /// <fatext related="FETipoNumerazione">Lista di Prelievo</fatext>
        public const int ListaPrelievo = 34;
        
        /// <fatext related="FETipoNumerazione">Buono di Consegna</fatext>
        public const int BuonoConsegna = 35;
        
        /// <fatext related="FETipoNumerazione">Buono interno</fatext>
        public const int BuonoInterno = 36;
        
        /// <fatext related="FETipoNumerazione">Preventivi Clienti</fatext>
        public const int PreventivoCliente = 37;
        
        /// <fatext related="FETipoNumerazione">Preventivi Fornitori</fatext>
        public const int PreventivoFornitore = 38;
        
        /// <fatext related="FETipoNumerazione">Ordini Clienti</fatext>
        public const int OrdineCliente = 39;
        
        /// <fatext related="FETipoNumerazione">Ordini Fornitori</fatext>
        public const int OrdineFornitore = 40;
        
        /// <fatext related="FETipoNumerazione">Preordini Clienti</fatext>
        public const int PreordineCliente = 41;
        
        /// <fatext related="FETipoNumerazione">Preordini Fornitori</fatext>
        public const int PreordineFornitore = 42;
        
        /// <fatext related="FETipoNumerazione">Prenotazione Merci</fatext>
        public const int PrenotazioneMerce = 43;
        
        /// <fatext related="FETipoNumerazione">Proposta Ordine Acquisto</fatext>
        public const int PropostaOrdineDiAcquisto = 44;
        
        /// <fatext related="FETipoNumerazione">Ordini di Produzione</fatext>
        public const int OrdineProduzione = 45;
        
        /// <fatext related="FETipoNumerazione">Trasferimento Interno</fatext>
        public const int TrasferimentoInterno = 46;
        
        /// <fatext related="FETipoNumerazione">Carico da Produzione</fatext>
        public const int CaricoDaProduzione = 47;
        
        /// <fatext related="FETipoNumerazione">Avanzamento di Produzione</fatext>
        public const int AvanzamentoDiProduzione = 48;
        
        /// <fatext related="FETipoNumerazione">Scarico a Produzione</fatext>
        public const int ScaricoAProduzione = 49;
        
        /// <fatext related="FETipoNumerazione">Carico Materiali Recupero</fatext>
        public const int CaricoMaterialiRecuperati = 50;
        
        /// <fatext related="FETipoNumerazione">Ordini C/Lavoro Attivo</fatext>
        public const int OrdineCLavoroAttivo = 51;
        
        /// <fatext related="FETipoNumerazione">Ordini C/Lavoro Passivo</fatext>
        public const int OrdineCLavoroPassivo = 52;
        
        /// <fatext related="FETipoNumerazione">Contratto Clienti</fatext>
        public const int ContrattoClienti = 53;
        
        /// <fatext related="FETipoNumerazione">Contratto Fornitori</fatext>
        public const int ContrattoFornitori = 54;
        
        /// <fatext related="FETipoNumerazione">Contratto Assistenza</fatext>
        public const int ContrattoAssistenza = 55;
        
        /// <fatext related="FETipoNumerazione">Documento Generico 1/Entrata</fatext>
        public const int DocumentoGenerico1Entrata = 56;
        
        /// <fatext related="FETipoNumerazione">Documento Generico 2/Entrata</fatext>
        public const int DocumentoGenerico2Entrata = 57;
        
        /// <fatext related="FETipoNumerazione">Documento Generico 1/Uscita</fatext>
        public const int DocumentoGenerico1Uscita = 58;
        
        /// <fatext related="FETipoNumerazione">Documento Generico 2/Uscita</fatext>
        public const int DocumentoGenerico2Uscita = 59;
        
        /// <fatext related="FETipoNumerazione">Documento Banco</fatext>
        public const int DocumentoBanco = 60;
        
        /// <fatext related="FETipoNumerazione">Distinta di Carico Merce</fatext>
        public const int DistintaCaricoMerce = 61;
        
        /// <fatext related="FETipoNumerazione">Documento di Versamento Accise</fatext>
        public const int DocumentoDASAlcole = 62;
        
        /// <fatext related="FETipoNumerazione">Packing List</fatext>
        public const int DocumentoPackingList = 63;
        
        /// <fatext related="FETipoNumerazione">Progressivo Elenco INTRA</fatext>
        public const int ProgressivoElencoINTRA = 64;
        
        /// <fatext related="FETipoNumerazione">Raggroppamento Effetti</fatext>
        public const int NumeroPartitaRaggruppamentoEffetti = 65;
        
        /// <fatext related="FETipoNumerazione">Documento Co/In</fatext>
        public const int DocumentoCoInd = 66;
        
        /// <fatext related="FETipoNumerazione">Documento Vuoti</fatext>
        public const int DocumentoVuoti = 67;
        
        /// <fatext related="FETipoNumerazione">Movimenti Contabili</fatext>
        public const int MovimentiContabili = 68;
        
        /// <fatext related="FETipoNumerazione">Contratto di vigilanza</fatext>
        public const int DocumentoContrattoVigilanza = 69;
        
        /// <fatext related="FETipoNumerazione">Richieste d'Acquisto</fatext>
        public const int DocumentoRDA = 70;
        
        /// <fatext related="FETipoNumerazione">Richieste di offerta</fatext>
        public const int DocumentoRDO = 71;
        
        /// <fatext related="FETipoNumerazione">Certificato AEC</fatext>
        public const int CertificatoAEC = 72;
        
        /// <fatext related="FETipoNumerazione">Codice Cliente</fatext>
        public const int CodiceCliente = 901;
        
        /// <fatext related="FETipoNumerazione">Codice Fornitore</fatext>
        public const int CodiceFornitore = 902;
        
        /// <fatext related="FETipoNumerazione">Prot.Lett.Dt.Inten.Ricev.</fatext>
        public const int ProtocolloLettereDiIntentoRicevute = 905;
        
        /// <fatext related="FETipoNumerazione">Prot.Lett.Dt.Int.Emesse</fatext>
        public const int ProtocolloLettereDiIntentoEmesse = 906;
        
        /// <fatext related="FETipoNumerazione">Progressivo Conto Banca</fatext>
        public const int ProgressivoContoBanca = 910;
        
        /// <fatext related="FETipoNumerazione">Progressivo Cespite</fatext>
        public const int ProgressivoCespite = 911;
        
        /// <fatext related="FETipoNumerazione">Effetto attivo</fatext>
        public const int EffettoAttivo = 921;
        
        /// <fatext related="FETipoNumerazione">Effetto passivo</fatext>
        public const int EffettoPassivo = 922;
        
        /// <fatext related="FETipoNumerazione">Progressivo Stampa Effetti</fatext>
        public const int ProgressivoStampaEffetti = 923;
        
        /// <fatext related="FETipoNumerazione">Prog. Stampa Dist. RiBa El.</fatext>
        public const int ProgressivoStampaDistintaRiBaElettronica = 924;
        
        /// <fatext related="FETipoNumerazione">Progressivo Stampa Dist RID</fatext>
        public const int ProgressivoStampaDistintaRid = 925;
        
        /// <fatext related="FETipoNumerazione">Prog. Stampa Dist. MAV</fatext>
        public const int ProgressivoStampaDistintaMav = 926;
        
        /// <fatext related="FETipoNumerazione">Prog. Stampa Dist. Sconto Fatt.</fatext>
        public const int ProgressivoStampaDistintaScontoFatture = 927;
        
        /// <fatext related="FETipoNumerazione">Prog. Stamp. Dist.Cess.Factoring</fatext>
        public const int ProgressivoStampaDistintaCessioneFactoring = 928;
        
        /// <fatext related="FETipoNumerazione">Prog. Dist. RiBa Tratte e Cessioni</fatext>
        public const int ProgressivoStampaDistintaRiBaTratteCessioniCambiali = 929;
        
        /// <fatext related="FETipoNumerazione">Bonifico a fornitori</fatext>
        public const int BonificoFornitori = 931;
        
        /// <fatext related="FETipoNumerazione">Bonifico a dipendenti</fatext>
        public const int BonificoStipendi = 932;
        
        /// <fatext related="FETipoNumerazione">Bonifici ad enti</fatext>
        public const int BonificoImposte = 933;
        
        /// <fatext related="FETipoNumerazione">Ordine di pagamento</fatext>
        public const int OrdineDiPagamento = 934;
        
        /// <fatext related="FETipoNumerazione">Mandati di pagamento</fatext>
        public const int MandatiDiPagamento = 941;
        
        /// <fatext related="FETipoNumerazione">Reversali di incasso</fatext>
        public const int ReversaliDiIncasso = 942;
        
        /// <fatext related="FETipoNumerazione">Prog. Distinta Incassi</fatext>
        public const int ProgressivoDistintaIncassi = 945;
        
        /// <fatext related="FETipoNumerazione">Prog. Distinta Pagamenti</fatext>
        public const int ProgressivoDistintaPagamenti = 946;
        
        /// <fatext related="FETipoNumerazione">Provvigioni agenti</fatext>
        public const int LiquidazioneProvvigioni = 951;
        
        /// <fatext related="FETipoNumerazione">Numeratore Commesse</fatext>
        public const int NumeratoreCommesse = 961;
        
        /// <fatext related="FETipoNumerazione">Numeratore Progetto</fatext>
        public const int NumeratoreProgetto = 962;
        
        /// <fatext related="FETipoNumerazione">Progressivo Ribaltamenti Co/Ind</fatext>
        public const int ProgressivoRibaltamentiCoInd = 971;
        
        /// <fatext related="FETipoNumerazione">Progressivo Rettifiche Saldi Co/Ind</fatext>
        public const int ProgressivoRettificheSaldiCoInd = 972;
        
        /// <fatext related="FETipoNumerazione">Progressivo Serial Shipping Container Code</fatext>
        public const int ProgressivoSerialShippingContainerCode = 981;
        
        /// <fatext related="FETipoNumerazione">Contratto Vigilanza</fatext>
        public const int ContrattoVigilanza = 982;
        
        /// <fatext related="FETipoNumerazione">Registrazione master documento</fatext>
        public const int RegistrazioneMasterDocumento = 999;
        
        /// <summary>
        /// Returns the list name, which matches the class name exactly.
        /// </summary>
        public static string GetName()
        {
            return "TipoNumerazioneCO";
        }
        
        /// <summary>
        /// Returns 1, so FatturaVendita is the default. Codes 1 to 72 are document types. Codes
        /// from 901 up are counters and form a second, non-contiguous block, so no code may be
        /// inferred from its position in the list. For example, 72 (CertificatoAEC) is followed by
        /// 901 (CodiceCliente), and 934 is followed by 941. Two names share the label "Contratto
        /// Vigilanza" but have different codes: DocumentoContrattoVigilanza is 69 and
        /// ContrattoVigilanza is 982. Stored values must use the exact code, because a matching
        /// label does not mean a matching code.
        /// </summary>
        public static Nullable<int> GetDefault()
        {
            return 1;
        }
    }
}
