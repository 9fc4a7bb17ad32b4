namespace SolraDex.AlyCE.Shared.IO
{ // Compliant i percorsi tra versione ebridge e AlyCE
    /// <summary>
    /// The numbers are explicit because other code may store or share them; do not renumber
    /// existing members.
    /// </summary>
    public enum FixedPath
    {
        Risorse = 0,
        XmlTables = 1,
        WorkApp = 2,
        Runtime = 3,
        Immagini = 4,
        Temp = 5,
        Root = 6,
        /// <summary>
        /// Directory di base per i device (compliance con versione ebridge 
        /// con Smartphone ECommerce che richiedono percorsi di base delle immagini e di costruzione del catalogo)
        /// </summary>
        DEVICE = 7,
        /// <summary>
        /// New members go after DEVICE with the next free number, as here.
        /// </summary>
        UserFileTemp = 8,
        UserFileRpt = 9
    }
}
