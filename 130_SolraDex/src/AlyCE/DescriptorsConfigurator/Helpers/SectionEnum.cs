namespace SolraDex.AlyCE.DescriptorsConfigurator.Helpers
{
    /// <summary>
    /// Sections of the editor (ribbon pages). The main view names them after the pages
    /// (Descriptors, Components, AliasedDataEntries, DescriptorDeserialization), the main view
    /// model after their content; both names stand for the same section.
    /// </summary>
    public enum SectionEnum
    {
        ComponentGroup,
        BizView,
        RangeItems,
        DeserializationLevel,

        Descriptors = BizView,
        Components = ComponentGroup,
        AliasedDataEntries = RangeItems,
        DescriptorDeserialization = DeserializationLevel
    }
}
