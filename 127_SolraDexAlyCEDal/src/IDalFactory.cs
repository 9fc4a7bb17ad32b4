/*
 * Declares a factory that builds an IDal for an entity type, its key type and its collection type,
 * from bizName and an IActivationInfo.
 */
namespace SolraDex.AlyCE.Dal
{
    using DomainModel;

    using Common;

    public interface IDalFactory
    {
        IDal<TEntity, TKey, TEntityList> CreateDal<TEntity, TKey, TEntityList>(string bizName, IActivationInfo activationInfo)
            where TEntity : BaseEntity, IEntity, new()
            where TKey : IEntityKey
            where TEntityList : EntityCollection<TEntity>;
    }
}
