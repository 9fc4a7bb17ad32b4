namespace SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Edmx
{
    /// <summary>
    /// Storage category of an EDMX property.
    /// </summary>
    public enum PropertyType
    {
        Default,
        String,
        Binary
    }
}
