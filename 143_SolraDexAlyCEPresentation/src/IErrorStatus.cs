namespace SolraDex.AlyCE.Presentation
{
    /// <summary>
    /// The error status: it can raise its description as an ErrorStatusException.
    /// </summary>
    public interface IErrorStatus : IStatus
    {
        void ThrowException(System.Action restoreFunction);
    }
}
