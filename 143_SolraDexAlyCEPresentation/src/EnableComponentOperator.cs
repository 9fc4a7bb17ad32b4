namespace SolraDex.AlyCE.Presentation
{
    /// <summary>
    /// How an EnableComposite combines the values of its children.
    /// </summary>
    public enum EnableComponentOperator
    {
        AND,
        OR
    }
}
