namespace SolraDex.AlyCE.Extension
{
    /// <summary>
    /// Marks the classes that the plug-in registry activates (session configurations and the
    /// biz, manager and query extenders).
    /// </summary>
    public interface IPluginExtension
    {
    }
}
