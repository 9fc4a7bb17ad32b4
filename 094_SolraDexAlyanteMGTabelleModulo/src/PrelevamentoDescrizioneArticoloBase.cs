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
    }
}
