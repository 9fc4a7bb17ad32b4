using System;
using System.Linq;
using SolraDex.AlyCE.Core;
using SolraDex.AlyCE.Core.Collections.Generic;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.DomainModel;

using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.Shared.Invoke;
using System.Transactions;
using SolraDex.AlyCE.Dal;
using SolraDex.AlyCE.Dal.Generics;
using SolraDex.AlyCE.Dal.Policies;
using SolraDex.AlyCE.DomainModel.DeserializationLevels;






namespace SolraDex.AlyCE.Biz
{
    /// <summary>
    /// This interface defines the contract for Business Layer Components that support
    /// an explicit Transaction Management model. That means, the Business Layer can manage (or not) the submit operations
    /// </summary>
    public interface IWithTransactionManagement
    {
        /// <summary>
        /// This flag defines how The Business Layer will consider incoming transactions
        ///   1 true  - means that mandatory transaction management is defined here. this means that no call can be done outside
        ///            the boundaries of the biz. 
        ///   2 false - mandatory transaction management is not defined here. This means that submits can occurr from outside boundaries,
        ///             and are not (necessarily) managed by this BIZ.
        ///   3 null  - no explicit policy is defined here. This means that the upper layer govems the transaction management
        ///             This last case implies a degree of uncertainty.
        /// </summary>
        Nullable<bool> CheckExternalTransaction { get; set; }

    }




    /// <summary>
    /// Base definition for a typed BIZ component
    /// </summary>        
    public interface ITypedBiz<TEntity, TKey, TEntityList> : IBiz, IWithTransactionManagement, IBizReaderWithCache
          where TEntity : BaseEntity, IEntity, new()
          where TKey : IEntityKey
          where TEntityList : EntityCollection<TEntity>
    {
        /// <summary>
        /// reads a typed entity
        /// </summary>
        /// <param name="key"></param>
        /// <returns></returns>
        TEntity Read(TKey key);

        /// <summary>
        /// reads a typed entity by its name
        /// </summary>
        /// <param name="key"></param>
        /// <returns></returns>
        TEntity Read(TKey key, string deserializationName);

        /// <summary>
        /// reads a typed entity by its name
        /// </summary>
        /// <param name="key"></param>
        /// <returns></returns>
        TEntity ReadByDeserializationLevel(TKey key, string deserializationLevel);
        
        

        /// <summary>
        /// Publish and reload this item.
        /// </summary>   
        bool PublishAndReload(ref TEntity item);

        /// <summary>
        /// Publishes the item without reloading it, so the caller's instance keeps whatever state
        /// it had before the publish; use PublishAndReload when the stored values are needed
        /// afterwards.
        /// </summary>
        bool Publish(TEntity item);

        /// <summary>
        /// Returns a new entity of type TEntity
        /// </summary>
        /// <returns></returns>
        TEntity CreateEntity();
        /// <summary>
        /// Creates an empty key of type TKey, the counterpart of CreateEntity, so generic callers
        /// can build a key without knowing the concrete key type.
        /// </summary>
        TKey CreateKey();
    }
}
