namespace SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Wcf
{
    /// <summary>
    ///     Config info
    /// </summary>
    public abstract class ConfigInfo
    {
        /// <summary>
        ///     Returns xml logic representation
        /// </summary>
        public abstract string ToConfigString();
    }
}
