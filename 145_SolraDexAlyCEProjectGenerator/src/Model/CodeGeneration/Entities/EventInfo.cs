namespace SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Entities
{
    /// <summary>
    ///     Event declaration info
    /// </summary>
    public class EventInfo
    {
        /// <summary>
        ///     Access modifier.
        /// </summary>
        public AccessModifier AccessModifier { get; set; }

        /// <summary>
        ///     Event type.
        /// </summary>
        public string Type { get; set; }

        /// <summary>
        ///     Event Name.
        /// </summary>
        public string Name { get; set; }
    }
}
