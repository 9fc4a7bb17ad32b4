namespace SolraDex.AlyCE.DomainModel
{
    /// <summary>
    /// Interfaccia delle entities dotate di chiave univoca tipizzata.
    /// </summary>
    /// <typeparam name="TEntityKey">Il tipo della corrispondente chiave di ricerca.</typeparam>
    public interface IEntityWithTypedKey<out TEntityKey> where TEntityKey : IEntityKey
    {
        /// <summary>
        /// Gets an unique key of the current BaseEntity instance.
        /// </summary>
        TEntityKey CurrentKey { get; }
    }
}
