using SolraDex.AlyCE.DomainModel;

namespace SolraDex.AlyCE.Dal
{
    /// <summary>
    /// TKey is contravariant and TEntityList covariant; a key type can only be passed in and a list
    /// type only returned.
    /// </summary>
    public interface IDal<TEntity, in TKey, out TEntityList>
        where TEntity : class, IEntity, new()
        where TKey : IEntityKey
        where TEntityList : EntityCollection<TEntity>
    {

        /// <summary>
        /// If the entity is new, it will be saved to the database, otherwise, it will
        /// be updated
        /// </summary>
        void Save(TEntity item);

        /// <summary>
        /// Returns the entity as read back after saving, so values set during the save are visible
        /// to the caller.
        /// </summary>
        TEntity SaveAndReload(TEntity item);

        /// <summary>
        /// Elimina logicamente un'istanza dell'entità
        /// </summary>
        /// <param name="item">
        /// oggetto da eliminare
        /// </param><exception cref="T:System.ArgumentNullException">
        /// argomento nullo
        /// </exception>
        bool Delete(TEntity item);

        /// <summary>
        /// Recupera l'istanza dell'entità corrispondente alla chiave passata come argomento.
        /// </summary>
        /// <param name="key">Chiave</param>
        /// <returns>Entità richiesta</returns>
        TEntity Read(TKey key);

        /// <summary>
        /// Recupera l'istanza dell'entità corrispondente alla chiave passata come argomento
        /// applicando le regole di deserializzazione passate come secondo argomento
        /// </summary>
        /// <param name="key">
        /// La chiave dell'entità
        /// </param>
        /// <param name="dlevel">
        /// Livello di deserializzazione da applicare
        /// </param>
        /// <returns>Entità richiesta</returns>
        TEntity Read(TKey key, IDeserializationLevel dlevel);

        /// <summary>
        /// Applica i valori di default all'istanza datagli in input
        /// </summary>
        /// <param name="item">
        /// l'istanza a cui applicare i valori di default
        /// </param>
        void ApplyInstanceDefaults(TEntity item);
    }
}
