namespace SolraDex.Alyante.Biz.MG_Documenti
{
    /// <summary>
    /// How SPCO_SETFLUSSOSTATO applies a change of workflow state (its @INDTIPOSET): COMPLETA is the
    /// single, complete update of one document.
    /// </summary>
    internal static class TipoOperazione
    {
        public const int COMPLETA = 0;
    }
}
