namespace SolraDex.AlyCE.Biz
{
    using System.ComponentModel;

    using SolraDex.AlyCE.DomainModel;

    /// <summary>
    /// Event args for items about to be saved
    /// </summary>
    /// <typeparam name="TEntity">Type Entity</typeparam>
    public class BeforeBizItemEventArgs<TEntity> : CancelEventArgs where TEntity : BaseEntity, IEntity
    {
        /// <summary>
        /// Create a new BeforeSaveBizItemEventArgs instance
        /// </summary>
        /// <param name="item">The item being saved</param>
        public BeforeBizItemEventArgs(TEntity item)
            : base(false)
        {
            // base(false) starts the event as not cancelled. Handlers veto the operation by
            // setting Cancel and may fill in Reason.
            Item = item;
        }

        /// <summary>
        /// Gets the item being saved within the transaction
        /// </summary>
        public TEntity Item { get; protected set; }

        /// <summary>
        /// Index of reason of saving cancellation
        /// </summary>
        public string Reason { get; set; }
    }
}
