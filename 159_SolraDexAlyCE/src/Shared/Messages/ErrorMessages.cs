namespace SolraDex.AlyCE.Shared.Messages
{
    /// <summary>
    /// Named by files of the tree in a using alias only; no member of it is called.
    /// </summary>
    public static class ErrorMessages
    {
    }
}
