namespace SolraDex.AlyCE.Biz
{
    using System.ComponentModel;

    using SolraDex.AlyCE.DomainModel;

    /// <summary>
    /// Event args for items about to be read
    /// </summary>
    /// <typeparam name="TKey">Key type</typeparam>
    public class BeforeReadingBizItemEventArgs<TKey> : CancelEventArgs where TKey : IEntityKey
    {
        /// <summary>
        /// Create a new BeforeReadItemBizItemEventArgs instance
        /// </summary>
        /// <param name="key">Item to read</param>
        public BeforeReadingBizItemEventArgs(TKey key) : base(false)
        {
            // base(false) starts the event as not cancelled. A handler sets Cancel and can explain
            // why in Reason.
            Key = key;
        }

        /// <summary>
        /// Gets the key of the item being read within the transaction
        /// </summary>
        public TKey Key { get; protected set; }

        /// <summary>
        /// Index of reason of read cancellation
        /// </summary>
        public string Reason { get; set; }
    }
}
