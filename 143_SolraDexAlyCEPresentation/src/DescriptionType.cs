namespace SolraDex.AlyCE.Presentation
{
    /// <summary>
    /// The kinds of text a DescriptiveBehaviour holds (the short, standard and long descriptions
    /// of the metadata descriptors).
    /// </summary>
    public enum DescriptionType
    {
        ShortDescription,
        StandardDescription,
        LongDescription
    }
}
