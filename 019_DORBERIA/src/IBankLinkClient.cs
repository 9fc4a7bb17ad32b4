using System;
using System.Runtime.InteropServices;

namespace DORBERIA
{
    /// <summary>
    /// Classe che contiene i metodi per avviare transazioni con il server Hub
    /// </summary>
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    [Guid("03402cf0-94a7-4081-bdbb-b6aaccc59a71")]
    public interface IBankLinkClient
    {
        /// <summary>
        /// Inizializza la connessione
        /// </summary>
        /// <param name="configPath">Percorso completo del file di configurazione di prenata</param>
        /// <param name="cfProfessionista">Codice Fiscale o Partita Iva del professionista</param>
        /// <param name="nonce">Valorizzare col codice cliente (SubId)</param>
        /// <returns>Instanza di BaseOutput</returns>
        [DispId(1)]
        IBaseOutput Initialize(string configPath, string cfProfessionista, string nonce);
        /// <summary>
        /// Legge i dati dell'informazione del professionista
        /// </summary>
        /// <returns>Instanza di HUBProfessionistaOut</returns>
        [DispId(2)]
        IHUBProfessionistaOut LeggiProfessionista();
        /// <summary>
        /// Legge i dati dell'azienda corrispondente al parametro sia
        /// </summary>
        /// <param name="sia">Sia azienda</param>
        /// <returns>Instanza di HUBAziendaOut</returns>
        [DispId(3)]
        IHUBAziendaOut LeggiAzienda(string sia);
        /// <summary>
        /// Crea una nuova azienda
        /// </summary>
        /// <param name="sia">Sia azienda</param>
        /// <param name="ragsociale">Ragione Sociale</param>
        /// <param name="tiposia">Tipo Sia, Default = N</param>
        /// <param name="codFisPIVA">Codice Fiscale o Partita Iva</param>
        /// <returns>Instanza di HUBAziendaOut</returns>
        [DispId(4)]
        IHUBAziendaOut CreaAzienda(string sia, string ragsociale, string tiposia, string codFisPIVA);
        /// <summary>
        /// Elimina un aziedna
        /// </summary>
        /// <param name="sia">Sia azienda</param>
        /// <returns>Instanza di HUBAziendaOut</returns>
        [DispId(5)]
        IHUBAziendaOut EliminaAzienda(string sia);
        /// <summary>
        /// Esegue un upload del file in formato tracciato CBI
        /// </summary>
        /// <param name="fileCBI">Stringa File CBI</param>
        /// <returns>Instanza di IHUBEsitoUploadOut</returns>
        [DispId(6)]
        IHUBEsitoUploadOut UploadCBI(string fileCBI);
        /// <summary>
        /// Scarica i movimenti in base ai parametri inseriti. Se verranno inseriti gli altri parametri, oltre quello del SIA, verranno restituiti
        /// massimo 5000 record, per ricevere un maggior numero di record bisognerà effettuare più richieste con tutti parametri.
        /// In Stringa2 verranno restituiti massimo 200 record, se verrà inserito anche l'IBAN.
        /// </summary>
        /// <param name="sia">Sia azienda, true = S, false = N</param>
        /// <param name="iban">IBAN azienda, se specificato in input</param>
        /// <param name="dataDa">Data 'Da' in input, stringa formato yyyymmdd</param>
        /// <param name="dataA">Data 'A' in input, stringa formato yyyymmdd</param>
        /// <param name="tipoDownload">0 = Visualizza lo schema restituito dalla routine e li decodifica, 1 = Basta solo la stringa di ritorno</param>
        /// <returns>Instanza di HUBDownloadMovimentidOut</returns>
        [DispId(7)]
        IHUBDownloadMovimentidOut DownloadMovimenti(string sia, string iban, string dataDa, string dataA, int tipoDownload);
        /// <summary>
        /// Associa all’azienda (identificata dal SIA), all’IBAN, alla Data Da e Data A, interessate alla comunicazione, lo stato della comunicazione
        /// </summary>
        /// <param name="idEstrazione"></param>
        /// <returns>Instanza di BaseOutput</returns>
        [DispId(8)]
        IBaseOutput ComunicaElaborazione(string idEstrazione);
        /// <summary>
        /// SOLBERO
        /// Inserisce un file xls in HUB che verrà preso dall'applicativo solbero. Nome campo nel file XLS, 
        /// Data--Data comunicazione da nel file , Importo--Importo , Causale--Causale
        /// Il file excel ha il seguente aspetto
        /// Data Importo Causale 
        /// 20160623 0 Provv 01
        /// Il campo Causale può essere non valorizzato e la sua intestazione può risultare nulla cioè vuota, se causale è vuota, il programma cerca 
        /// di farsi restituire dalla prenata la causale, se è valorizzata, il programma parte dai vari "Provv 01 Provv 02 Provo 03 ecc..."
        /// e fa restituire le causali alla prenata per poi inseririre l'importo
        /// L'importo ha 2 decimali impliciti.
        /// </summary>
        /// <param name="fileXls">Stringa di file  in xls</param>
        /// <param name="sia">Sia</param>
        /// <param name="iban">Iban</param>
        /// <returns>Instanza di HUBEsitoUploadXlsOut</returns>
        [DispId(9)]
        IHUBEsitoUploadXlsOut UploadXls(string fileXls, string sia, string iban);
        /// <summary>
        /// Attiva la licenza
        /// </summary>
        /// <param name="sia">Sia Azienda</param>
        /// <returns>Instanza di HUBAziendaOut</returns>
        [DispId(10)]
        IHUBAziendaOut AttivaLicenza(string sia);
        /// <summary>
        /// Disattiva la licenza
        /// </summary>
        /// <param name="sia">Sia Azienda</param>
        /// <returns>Instanza di HUBAziendaOut</returns>
        [DispId(11)]
        IHUBAziendaOut DisattivaLicenza(string sia);
    }
}
