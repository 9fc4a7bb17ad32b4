namespace SolraDex.AlyCE.Presentation
{
    /// <summary>
    /// The statuses a StatusManager can hold (StatusesFactory builds one for each).
    /// </summary>
    public enum AvailableStatus
    {
        Error,
        Load
    }
}
