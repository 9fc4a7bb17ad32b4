namespace SolraDex.AlyCE.Presentation
{
    /// <summary>
    /// The loading status.
    /// </summary>
    public interface ILoadStatus : IStatus
    {
    }
}
