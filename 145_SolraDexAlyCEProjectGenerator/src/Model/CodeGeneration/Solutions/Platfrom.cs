namespace SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Solutions
{
    /// <summary>
    ///     Platform class
    /// </summary>
    public class Platfrom
    {
        /// <summary>
        ///     Type of Platform
        /// </summary>
        public PlatformType Type { get; set; }

        /// <summary>
        ///     Converts type to string
        /// </summary>
        /// <returns>Platform type in string</returns>
        public override string ToString()
        {
            // Uses the enum name, so renaming a PlatformType member changes the text this returns.
            return Type.ToString();
        }
    }
}
