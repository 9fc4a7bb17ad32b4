namespace SolraDex.AlyCE.Biz
{
    using System;

    using SolraDex.AlyCE.DomainModel;

    /// <summary>
    /// Event args for items about to be read out of transaction
    /// </summary>
    /// <typeparam name="TKey">Key type</typeparam>
    public class BeforeReadingOutTxScopeBizItemEventArgs<TKey> : EventArgs where TKey : IEntityKey
    {
        /// <summary>
        /// Create a new BeforeReadItemBizItemEventArgs instance
        /// </summary>
        /// <param name="key">Item to read</param>
        public BeforeReadingOutTxScopeBizItemEventArgs(TKey key)
        {
            // The setter is protected, so handlers can read the key but cannot replace it.
            Key = key;
        }

        /// <summary>
        /// Gets the key of the item being read out of the DTS transaction
        /// </summary>
        public TKey Key { get; protected set; }
    }
}
