namespace SolraDex.AlyCE.Extension
{
    /// <summary>
    /// Receives plug-in extensions to be run.
    /// </summary>
    public interface IExtenderExecutor
    {
        /// <summary>
        /// Adds the specified extender.
        /// </summary>
        /// <param name="extender">The extender.</param>
        void Add(IPluginExtension extender);
    }
}
