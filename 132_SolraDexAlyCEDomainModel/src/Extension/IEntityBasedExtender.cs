namespace SolraDex.AlyCE.DomainModel.Extension
{
    using SolraDex.AlyCE.Extension;

    /// <summary>
    /// A plug-in extender bound to the entity type it extends.
    /// </summary>
    public interface IEntityBasedExtender<T> : IPluginExtension
        where T : BaseEntity
    {
    }
}
