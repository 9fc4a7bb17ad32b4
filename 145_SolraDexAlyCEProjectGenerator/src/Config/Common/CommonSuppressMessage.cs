namespace SolraDex.AlyCE.ProjectGenerator.Config.Common
{
    /// <summary>
    /// Justifications shared by code analysis suppressions.
    /// </summary>
    internal static class CommonSuppressMessage
    {
        public const string ModuleInitializeDispose = "The instance lives as long as the module that creates it.";
    }
}
