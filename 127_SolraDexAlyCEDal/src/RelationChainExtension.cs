namespace SolraDex.AlyCE.Dal
{
    /// <summary>
    /// The RelationChainExtension class.
    /// </summary>
    public static class RelationChainExtension
    {
    /// <summary>
    /// The InternalChainOrDefault.
    /// </summary>
    /// <param name="chain">The chain<see cref="DeserializationChain"/>.</param>
    /// <returns>The <see cref="DeserializationChainCollection"/>.</returns>
        public static DeserializationChainCollection InternalChainOrDefault(this DeserializationChain chain)
        {
            // A null chain gives null, not an empty collection, so callers must still check the
            // result before enumerating it.
            return chain?.InternalRelationChain;
        }

    /// <summary>
    /// The ExternalChainOrDefault.
    /// </summary>
    /// <param name="chain">The chain<see cref="DeserializationChain"/>.</param>
    /// <returns>The <see cref="DeserializationChainCollection"/>.</returns>
        public static DeserializationChainCollection ExternalChainOrDefault(this DeserializationChain chain)
        {
            // Same rule as the internal variant: null in, null out.
            return chain?.ExternalRelationChain;
        }
    }
}
