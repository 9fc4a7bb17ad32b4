namespace SolraDex.AlyCE.IO.Application
{
    /// <summary>
    /// The word processor (FrameworkApplicationFactory's Word kind).
    /// </summary>
    public interface IFrameworkApplicationWord : IFrameworkApplication
    {
    }

    /// <summary>
    /// A server application (FrameworkApplicationFactory's Server kind).
    /// </summary>
    public interface IFrameworkApplicationServer : IFrameworkApplication
    {
    }
}
