namespace SolraDex.AlyCE.DeveloperSettings
{
    /// <summary>
    /// Settings for all developer tools in SolraDex.AlyCE.DeveloperTools 
    /// </summary>
    public class DeveloperOptions
    {
        /// <summary>
        /// Holds the database catalog name, which must match across every config file and both
        /// deployment scripts.
        /// </summary>
        public string WorkingEnvironment { get; set; }

        public string GITRootFolder { get; set; }
    }
}
