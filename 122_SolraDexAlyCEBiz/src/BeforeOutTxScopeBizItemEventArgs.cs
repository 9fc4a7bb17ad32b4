namespace SolraDex.AlyCE.Biz
{
    using System;

    using SolraDex.AlyCE.DomainModel;

    /// <summary>
    /// Event args for items that are about to be deleted
    /// </summary>
    /// <typeparam name="TEntity">Type Entity</typeparam>
    public class BeforeOutTxScopeBizItemEventArgs<TEntity> : EventArgs where TEntity : BaseEntity, IEntity
    {
        /// <summary>
        /// Create a new BeforeDeleteBizItemEventArgs instance
        /// </summary>
        /// <param name="item">The item to be deleted</param>
        public BeforeOutTxScopeBizItemEventArgs(TEntity item)
        {
            // There is no Cancel here, unlike the in-transaction args, so handlers run outside the
            // transaction and cannot veto.
            Item = item;
        }

        /// <summary>
        /// Gets the item to be deleted out of the DTS transaction
        /// </summary>
        public TEntity Item { get; protected set; }
    }
}
