namespace SolraDex.AlyCE.DomainModel
{
    using SolraDex.AlyCE.Shared;

    /// <summary>
    /// The key of an entity: its key properties, read and written by name.
    /// </summary>
    public interface IEntityKey : IGetSetPropertyValue
    {
    }
}
