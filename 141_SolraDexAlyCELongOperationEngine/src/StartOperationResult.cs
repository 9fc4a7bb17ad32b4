namespace SolraDex.AlyCE.LongOperationEngine
{
    /// <summary>
    /// Outcome of a start request: whether the operation passed validation and was queued.
    /// </summary>
    public class StartOperationResult
    {
        public bool IsEnqueued { get; set; }

        public LongOperation OperationStarted { get; set; }
    }
}
