namespace SolraDex.AlyCE.Presentation
{
    /// <summary>
    /// A named status that can be started with a description and stopped.
    /// </summary>
    public interface IStatus
    {
        string Name { get; }

        bool IsStarted { get; }

        string Description { get; set; }

        void Start();

        void Start(string message);

        void Stop();
    }
}
