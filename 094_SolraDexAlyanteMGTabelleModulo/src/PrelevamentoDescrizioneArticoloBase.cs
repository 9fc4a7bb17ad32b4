namespace SolraDex.Alyante.MG_TabelleModulo
{
    /// <summary>
    /// Il mittente del prelevamento: dal db o da una proprietà del caller.
    /// </summary>
    public enum PrelevamentoDescrizioneArticoloBase
    {
        /// <summary>
        /// Il prelevamento viene fatto avendo come mittente il db.
        /// </summary>
        PrelDataBase = 0,

        /// <summary>
        /// Il prelevamento viene fatto avendo come mittente una proprietà del caller.
        /// </summary>
        PrelProprieta = 1,
        /// <summary>
        /// Dal db: la descrizione dell'articolo (MG87) per opzione e lingua.
        /// </summary>
        DaDescrizioneArticolo = PrelDataBase,
        /// <summary>
        /// Dalle descrizioni passate dal caller.
        /// </summary>
        DaDescrizioni = PrelProprieta,
        /// <summary>
        /// Dall'anagrafica articolo: le descrizioni correnti restano come sono.
        /// </summary>
        ArticoloMasterAdministrator = 2,
    }
}
