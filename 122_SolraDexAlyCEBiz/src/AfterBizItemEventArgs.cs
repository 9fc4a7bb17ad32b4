namespace SolraDex.AlyCE.Biz
{
    using System;

    using SolraDex.AlyCE.DomainModel;

    /// <summary>
    /// Event args for events that happen after an item is created
    /// </summary>
    /// <typeparam name="TEntity">Type Entty</typeparam>
    public class AfterBizItemEventArgs<TEntity> : EventArgs where TEntity : BaseEntity, IEntity
    {
        /// <summary>
        /// Create a new AfterSaveBizItemEventArgs instance
        /// </summary>
        /// <param name="item">The new item</param>
        public AfterBizItemEventArgs(TEntity item)
        {
            // The item is fixed at construction, because the setter is protected.
            Item = item;
        }

        /// <summary>
        /// Gets the new item
        /// </summary>
        public TEntity Item { get; protected set; }
    }
}
