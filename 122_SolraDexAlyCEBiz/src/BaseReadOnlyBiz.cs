namespace SolraDex.AlyCE.Biz
{
    using System;

    using SolraDex.AlyCE.DomainModel;

    /// <summary>
    /// Classe di base per tutte le Biz di sola lettura
    /// </summary>
    ///<typeparam name="TEntity">Entity handled</typeparam>
    /// <typeparam name="TKey">Entity key type</typeparam>
    /// <typeparam name="TEntityList">Entity collection type</typeparam>
    public abstract class BaseReadOnlyBiz<TEntity, TKey, TEntityList> : BaseBiz<TEntity, TKey, TEntityList>
        where TEntity : BaseEntity, IEntity, new()
        where TKey : BaseKey, IEntityKey, new()
        where TEntityList : EntityCollection<TEntity>
    {
        /// <summary>
        /// Metodo astratto base per l'aggiunta di un item al contesto
        /// </summary>
        /// <param name="item">Item da aggiungere</param>
        /// <param name="reload">Contestualizzare il caricamento dei dati dall'origine dati</param>
        /// <exception cref="NotSupportedException">Metodo non supportato per la Biz di sola lettura</exception>
        protected sealed override TEntity AddImplementation(TEntity item, bool reload)
        {
            // Sealed so that read-only derived bizes cannot turn add back on; any add attempt
            // throws.
            throw new NotSupportedException("This biz does not support this method!");
        }

        /// <summary>
        /// Metodo astratto base per la cancellazione di un item dal contesto
        /// </summary>
        /// <param name="item">Item da cancellare</param>
        /// <exception cref="NotSupportedException">Metodo non supportato per la Biz di sola lettura</exception>
        protected sealed override bool DeleteImplementation(TEntity item)
        {
            // Sealed. Every delete attempt on a read-only biz throws NotSupportedException.
            throw new NotSupportedException("This biz does not support this method!");
        }

        /// <summary>
        /// Metodo astratto base per l'aggiornamento di un item nel contesto
        /// </summary>
        /// <param name="item">Item da aggiornare</param>
        /// <param name="reload">Contestualizzare il caricamento dei dati dall'origine dati</param>
        /// <exception cref="NotSupportedException">Metodo non supportato per la Biz di sola lettura</exception>
        protected sealed override TEntity UpdateImplementation(TEntity item, bool reload)
        {
            // Sealed. Every update attempt on a read-only biz throws NotSupportedException.
            throw new NotSupportedException("This biz does not support this method!");
        }
    }
}
