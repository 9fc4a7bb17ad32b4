namespace SolraDex.AlyCE.Biz
{
    using System;

    using SolraDex.AlyCE.DomainModel;

    /// <summary>
    /// Event args for events that happen after an item is created
    /// </summary>
    /// <typeparam name="TEntity">Type Entty</typeparam>
    public class AfterOutTxScopeBizItemEventArgs<TEntity> : EventArgs where TEntity : BaseEntity, IEntity
    {
        /// <summary>
        /// Create a new AfterSaveBizItemEventArgs instance
        /// </summary>
        /// <param name="item">The new item</param>
        /// <param name="operationResult">The operation result</param>
        public AfterOutTxScopeBizItemEventArgs(TEntity item, bool operationResult)
        {
            Item = item;
            // Out-of-transaction handlers check this flag to skip follow-up work after a failure,
            // as BaseBizWithDMS does.
            OperationResult = operationResult;
        }

        /// <summary>
        /// Gets the new item
        /// </summary>
        public TEntity Item { get; protected set; }

        /// <summary>
        /// Gets the operation result
        /// </summary>
        public bool OperationResult { get; protected set; }
    }
}
