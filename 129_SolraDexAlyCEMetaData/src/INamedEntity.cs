namespace SolraDex.AlyCE.MetaData
{
    /// <summary>
    /// Interface to be implemented by a entity type holding a EntityName property
    /// </summary>
    public interface INamedEntity
    {
        /// <summary>
        /// Gets the entities name.
        /// </summary>
        /// <value>The name of the entity.</value>
        string EntityName { get; }
    }
}
