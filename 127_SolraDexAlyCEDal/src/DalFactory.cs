namespace SolraDex.AlyCE.Dal
{
    using System.Diagnostics;
    using DomainModel;
    using SolraDex.AlyCE.Common;
    using SolraDex.AlyCE.Common.Exceptions;
    using SolraDex.AlyCE.Common.Messages;
    using SolraDex.AlyCE.MetaData.Descriptors;
    using SolraDex.AlyCE.MetaData.DescriptorsProvider;

    /// <summary>
    /// The dal factory class
    /// </summary>
    internal static class DalFactory
    {
    /// <summary>
    /// The CreateDal.
    /// </summary>
    /// <param name="bizName">The bizName<see cref="string"/>.</param>
    /// <returns>The <see cref="IDal{TEntity, TKey, TEntityList}"/>.</returns>
        internal static IDal<TEntity, TKey, TEntityList> CreateDal<TEntity, TKey, TEntityList>(string bizName)
            where TEntity : BaseEntity, IEntity, new()
            where TKey : IEntityKey
            where TEntityList : EntityCollection<TEntity>
        {
            // The "as" cast gives null instead of throwing when the created instance does not
            // implement the requested generic interface.
            return CreateDal(bizName) as IDal<TEntity, TKey, TEntityList>;
        }

    /// <summary>
    /// The CreateDal.
    /// </summary>
    /// <param name="bizName">The bizName<see cref="string"/>.</param>
    /// <returns>The <see cref="object"/>.</returns>
        internal static object CreateDal(string bizName)
        {
            // The business descriptor is looked up only to check that the name is known; the
            // activation used is the one recorded on its data access descriptor.
            IDescriptorProvider provider = DescriptorProvider.Instance;

            var bizDescriptor = provider.FindDescriptorsFromBizName(bizName);

            // An unknown business name is reported with the name as the message argument, before
            // any instance is created.
            if (bizDescriptor == null)
            {
                throw new AlyCEException(MessageCodes.InvalidRootAssociationCode, new[] { bizName }, null);
            }

            IDalDescriptor dalDescriptor = bizDescriptor.DalDescriptor;

            return FactoryBase.CreateInstance(dalDescriptor.TypeInfoDescriptor.Activation);
        }

    /// <summary>
    /// The CreateDal.
    /// </summary>
    /// <param name="bizName">The bizName<see cref="string"/>.</param>
    /// <param name="dalActivation">The dalActivation<see cref="IActivationInfo"/>.</param>
    /// <returns>The <see cref="IDal{TEntity, TKey, TEntityList}"/>.</returns>
        internal static IDal<TEntity, TKey, TEntityList> CreateDal<TEntity, TKey, TEntityList>(
            string bizName,
            IActivationInfo dalActivation)
            where TEntity : BaseEntity, IEntity, new()
            where TKey : IEntityKey
            where TEntityList : EntityCollection<TEntity>
        {
            // As with the default overload, a type mismatch gives null rather than an exception.
            return CreateDal(bizName, dalActivation) as IDal<TEntity, TKey, TEntityList>;
        }

    /// <summary>
    /// The CreateDal.
    /// </summary>
    /// <param name="bizName">The bizName<see cref="string"/>.</param>
    /// <param name="dalActivation">The dalActivation<see cref="IActivationInfo"/>.</param>
    /// <returns>The <see cref="object"/>.</returns>
        private static object CreateDal(string bizName, IActivationInfo dalActivation)
        {
            IDescriptorProvider provider = DescriptorProvider.Instance;

            IBizDescriptor bizDescriptor = provider.FindDescriptorsFromBizName(bizName);

            // This check runs in debug builds only; release builds pass a null activation straight
            // on to CreateInstance.
            Debug.Assert(dalActivation != null);

            // The business name must still be known even though its descriptor is not used to
            // build the instance; the given activation replaces the descriptor's default.
            if (bizDescriptor == null)
            {
                throw new AlyCEException(MessageCodes.InvalidRootAssociationCode, new[] { bizName }, null);
            }

            return FactoryBase.CreateInstance(dalActivation);
        }
    }
}
