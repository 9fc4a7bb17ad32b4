namespace SolraDex.AlyCE.LongOperationEngine
{
    /// <summary>
    /// Stages of a long operation, in the order the engine moves through them (a status only moves
    /// forward). The repository counts statuses below 100 as still queued or running.
    /// </summary>
    public enum ExecutingStatus
    {
        None = 0,
        ToBeExecuted = 1,
        Loading = 2,
        Executing = 3,
        Running_Initializing = 4,
        Running_CustomExecute = 5,
        Running_CustomOutputIssue = 6,
        Running_AutoAcquireOutputs = 7,
        Running_CustomClean = 8,
        Running_CustomCloseLongOperation = 9,
        Finished = 100,
        // Pending stamps the start time: it is the status the engine sets when it starts the work.
        Pending = Executing,
        // The job services read the end of a job as Completed.
        Completed = Finished
    }
}
