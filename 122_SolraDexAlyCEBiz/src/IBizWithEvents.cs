namespace SolraDex.AlyCE.Biz
{
    using System;

    using SolraDex.AlyCE.DomainModel;

    /// <summary>
    /// Base interface to manage events for read-only Entities.
    /// It does not provide Created, Deleted and Published events
    /// </summary>
    /// <typeparam name="TEntity">Entity type</typeparam>
    /// <typeparam name="TKey">Key type</typeparam>
    /// <typeparam name="TEntityList">List of entities type</typeparam>
    public interface
        IBizWithEvents<TEntity, TKey, TEntityList> 
        where TEntity : BaseEntity, IEntity, new()
        where TKey : IEntityKey
        where TEntityList : EntityCollection<TEntity>
    {
        /// <summary>
        /// Event fired before item reading (out of transaction)
        /// </summary>
        event EventHandler<BeforeReadingOutTxScopeBizItemEventArgs<TKey>> ItemReadingOutTxScope;

        /// <summary>
        /// Event fired before item reading
        /// </summary>
        event EventHandler<BeforeReadingBizItemEventArgs<TKey>> ItemReading;

        /// <summary>
        /// Event fired after item reading
        /// </summary>
        event EventHandler<AfterBizItemEventArgs<TEntity>> ItemReaded;

        /// <summary>
        /// Event fired after item reading (out of transaction)
        /// </summary>
        event EventHandler<AfterOutTxScopeBizItemEventArgs<TEntity>> ItemReadedOutTxScope;

        /// <summary>
        /// Event fired before item publishing (out of transaction)
        /// </summary>
        event EventHandler<BeforeOutTxScopeBizItemEventArgs<TEntity>> ItemPublishingOutTxScope;

        /// <summary>
        /// Event fired before item publishing
        /// </summary>
        event EventHandler<BeforeBizItemEventArgs<TEntity>> ItemPublishing;

        /// <summary>
        /// Event fired after item publishing
        /// </summary>
        event EventHandler<AfterBizItemEventArgs<TEntity>> ItemPublished;

        /// <summary>
        /// Event fired after item publishing (out of transaction)
        /// </summary>
        event EventHandler<AfterOutTxScopeBizItemEventArgs<TEntity>> ItemPublishedOutTxScope;

        /// <summary>
        /// Event fired before item creation
        /// </summary>
        event EventHandler<BeforeBizItemEventArgs<TEntity>> ItemCreating;

        /// <summary>
        /// Event fired after item creation
        /// </summary>
        event EventHandler<AfterBizItemEventArgs<TEntity>> ItemCreated;

        /// <summary>
        /// Event fired before item deletion (out of transaction)
        /// </summary>
        event EventHandler<BeforeOutTxScopeBizItemEventArgs<TEntity>> ItemDeletingOutTxScope;

        /// <summary>
        /// Event fired before item deletion
        /// </summary>
        event EventHandler<BeforeBizItemEventArgs<TEntity>> ItemDeleting;

        /// <summary>
        /// Event fired after item deletion
        /// </summary>
        event EventHandler<AfterBizItemEventArgs<TEntity>> ItemDeleted;

        /// <summary>
        /// Event fired after item deletion (out of transaction)
        /// </summary>
        event EventHandler<AfterOutTxScopeBizItemEventArgs<TEntity>> ItemDeletedOutTxScope;

        /// <summary>
        /// Event fired before item validation
        /// </summary>
        event EventHandler<ValidateItemEventArgs<TEntity>> ItemValidate;
    }
}
