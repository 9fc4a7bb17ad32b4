namespace SolraDex.AlyCE.Dal
{
    using SolraDex.AlyCE.MetaData.Descriptors;

    /// <summary>
    /// The RelationChainDescriptor class.
    /// </summary>
    public class RelationChainDescriptor
    {
    /// <summary>
    /// Gets the RelationDescriptor.
    /// </summary>
        public IRelationDescriptor RelationDescriptor { get; private set; }

    /// <summary>
    /// Gets or sets the DeserializationChain.
    /// </summary>
        public DeserializationChain DeserializationChain { get; internal set; }

    /// <summary>
    /// Initializes a new instance of the <see cref="RelationChainDescriptor"/> class.
    /// </summary>
    /// <param name="relationDescriptor">The relationDescriptor<see cref="IRelationDescriptor"/>.</param>
    /// <param name="deserializationChain">The deserializationChain<see cref="DeserializationChain"/>.</param>
        public RelationChainDescriptor(IRelationDescriptor relationDescriptor, DeserializationChain deserializationChain)
        {
            // Neither argument is checked, so both properties may hold null.
            this.RelationDescriptor = relationDescriptor;
            // The chain can be replaced later from inside this assembly, while the relation stays
            // fixed after construction.
            this.DeserializationChain = deserializationChain;
        }

        /// <summary>
        /// Returns a string that represents the current object.
        /// </summary>
        /// <returns>A string that represents the current object.</returns>
        public override string ToString()
        {
            // A null relation or chain is written as an empty part of the text rather than
            // throwing.
            return string.Format("RelationDescriptor: {0}, DeserializationChain: {1}", this.RelationDescriptor, this.DeserializationChain);
        }
    }
}
