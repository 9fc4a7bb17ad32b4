namespace SolraDex.AlyCE.LongOperationEngine
{
    /// <summary>
    /// Outcome of a long operation; a result only moves forward (towards Failure) unless it is
    /// overwritten.
    /// </summary>
    public enum OperationResult
    {
        None = 0,
        Success = 1,
        WarningsSuccess = 2,
        Failure = 3
    }
}
