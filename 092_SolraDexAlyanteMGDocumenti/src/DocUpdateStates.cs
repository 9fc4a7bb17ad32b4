namespace SolraDex.Alyante.MG_Documenti
{
    /// <summary>
    /// The state IDocumentoService.GetStato reports after an update: 0 when the document was saved
    /// without remarks.
    /// </summary>
    public enum DocUpdateStates
    {
        /// <summary>The document was saved, but an item's stock went below zero.</summary>
        SQLIT_NEGATIVESTOCK = 1
    }
}
