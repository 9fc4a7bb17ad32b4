namespace SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Solutions
{
    /// <summary>
    ///     Configuration
    /// </summary>
    public class Configuration
    {
        /// <summary>
        ///     Name of the configuration
        /// </summary>
        public string Name { get; set; }

        /// <summary>
        ///     String representation of a Configuration
        /// </summary>
        /// <returns></returns>
        public override string ToString()
        {
            // Returns Name unchanged, so a configuration with no name prints as null rather than a
            // placeholder.
            return Name;
        }
    }
}
