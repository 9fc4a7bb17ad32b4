namespace SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Edmx
{
    /// <summary>
    /// Storage category of an EDMX property.
    /// </summary>
    public enum PropertyType
    {
        Default,
        String,
        Binary,
        // The names the EDMX generator uses.
        Standard = Default,
        VCData = String,
        RCData = Binary
    }
}
