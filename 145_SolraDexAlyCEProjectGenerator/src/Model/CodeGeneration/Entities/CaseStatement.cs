namespace SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Entities
{
    /// <summary>
    ///     One case of a switch method.
    /// </summary>
    public class CaseStatement
    {
        public string Case { get; set; }
        public string Statement { get; set; }
    }
}
