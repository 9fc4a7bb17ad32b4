namespace SolraDex.AlyCE.Dal
{
    using DomainModel;
    using SolraDex.AlyCE.Common;

    /// <summary>
    /// The DefaultDalFactory class
    /// </summary>
    public class DefaultDalFactory : IDalFactory
    {
        /// <summary>
        /// The CreateDal.
        /// </summary>
        /// <param name="bizName">The bizName<see cref="string"/>.</param>
        /// <param name="activationInfo">The activationInfo<see cref="IActivationInfo"/>.</param>
        /// <returns>The <see cref="IDal{TEntity, TKey, TEntityList}"/>.</returns>
        public IDal<TEntity, TKey, TEntityList> CreateDal<TEntity, TKey, TEntityList>(
            string bizName,
            IActivationInfo activationInfo)
            where TEntity : BaseEntity, IEntity, new()
            where TKey : IEntityKey
            where TEntityList : EntityCollection<TEntity>
        {
            // A null activation means the data access type comes from the business metadata;
            // otherwise the given activation decides the type.
            if (activationInfo == null)
            {
                return DalFactory.CreateDal<TEntity, TKey, TEntityList>(bizName);
            }

            return DalFactory.CreateDal<TEntity, TKey, TEntityList>(bizName, activationInfo);
        }
    }
}
