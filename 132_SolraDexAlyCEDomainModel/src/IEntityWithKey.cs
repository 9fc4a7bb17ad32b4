namespace SolraDex.AlyCE.DomainModel
{
    /// <summary>
    /// Interfaccia delle entities dotate di chiave univoca.
    /// </summary>
    public interface IEntityWithKey
    {
        /// <summary>
        /// Gets an unique key of the current BaseEntity instance.
        /// </summary>
        IEntityKey CurrentKey { get; }
    }
}
