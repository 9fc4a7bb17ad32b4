namespace SolraDex.AlyCE.DomainModel
{
    /// <summary>
    /// An entity whose properties are read by name (every BaseEntity).
    /// </summary>
    public interface IEntityWithProperties
    {
        object GetPropertyValue(string propertyName);
    }
}
