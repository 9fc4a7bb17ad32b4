namespace SolraDex.AlyCE.Biz
{
    using SolraDex.AlyCE.DomainModel;

    /// <summary>
    /// Interfaccia per implementare lo SmarTemplate pattern nei Biz customizzati
    /// </summary>
    /// <typeparam name="TEntity">Entity</typeparam>
    /// <typeparam name="TKey">Tipo Key</typeparam>
    /// <typeparam name="TEntityList">Collezione</typeparam>
    public interface IBizEventHandler<TEntity, TKey, TEntityList> 
        where TEntity : BaseEntity, IEntity, new()
        where TKey : IEntityKey
        where TEntityList : EntityCollection<TEntity>
    {
        /// <summary>
        /// Inizializza la classe can la Biz di competenza
        /// </summary>
        /// <param name="biz">Biz</param>
        void Init(IBizWithEvents<TEntity, TKey, TEntityList> biz);
    }
}
