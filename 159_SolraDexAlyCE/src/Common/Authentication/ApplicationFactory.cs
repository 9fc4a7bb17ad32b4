namespace SolraDex.AlyCE.Common.Authentication
{
    /// <summary>
    /// The applications the framework hosts. Their BaseNamespace gives the names of the module
    /// assemblies and classes that the metadata activates (see ApplicationInfo).
    /// </summary>
    public static class ApplicationFactory
    {
        private static readonly IApplicationInfo Alyante =
            new ApplicationInfo("Alyante") { Description = "Alyante", BaseNamespace = "SolraDex.Alyante" };

        public static IApplicationInfo AlyanteApplication
        {
            get { return Alyante; }
        }

        /// <summary>
        /// The application the tools work on when none is chosen.
        /// </summary>
        public static IApplicationInfo DefaultApplication
        {
            get { return Alyante; }
        }
    }
}
