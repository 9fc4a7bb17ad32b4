namespace SolraDex.AlyCE.MetaData.Descriptors
{
    /// <summary>
    /// The descriptor provider as the UI engine names it: the same cached instance as
    /// <see cref="DescriptorProvider.Instance"/>.
    /// </summary>
    public static class LightDescriptorProvider
    {
        public static SolraDex.AlyCE.MetaData.DescriptorsProvider.IFullDescriptorProvider Instance
        {
            get { return DescriptorProvider.Instance; }
        }
    }
}
