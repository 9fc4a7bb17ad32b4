namespace SolraDex.Alyante.Biz.FW_TabelleModulo.COMInterfaces
{
    public enum tsEnum_ServizioMail
    {
        /// <summary>
        /// tipo Mail MAPI semplice
        /// </summary>
        tsSimpleMAPI = 0,

        /// <summary>
        /// tipo Mail Ms.ENT.Outlook
        /// </summary>
        tsOutlook = 1,

        /// <summary>
        /// tipo Mail MAPI Interop. (COM Interop. nell'uso)
        /// </summary>
        tsMAPI = 2,

        /// <summary>
        /// tipo Mail Senza Servizio
        /// </summary>
        tsNoMail = 3,

        /// <summary>
        /// per mail SMTP nuova gestione
        /// </summary>
        tsSMTPMail = 0x4C, //76

        /// <summary>
        /// per mail SMTP nuova gestione, con pre-connessione SSL
        /// </summary>
        tsSMTPSSLMail = 0x4D //77
    }
}
