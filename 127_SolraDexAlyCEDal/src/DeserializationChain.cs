namespace SolraDex.AlyCE.Dal
{
    using System.Linq;

    /// <summary>
    /// The DeserializationChain class.
    /// </summary>
    public class DeserializationChain
    {
    /// <summary>
    /// Initializes a new instance of the <see cref="DeserializationChain"/> class.
    /// </summary>
        public DeserializationChain()
        {
            // Both collections start empty, never null, so ToString and callers can call Any() on
            // them without checks.
            this.InternalRelationChain = new DeserializationChainCollection();
            this.ExternalRelationChain = new DeserializationChainCollection();
        }

    /// <summary>
    /// Gets or sets the EntityName.
    /// </summary>
        public string EntityName { get; set; }

    /// <summary>
    /// Gets or sets the InternalRelationChain.
    /// </summary>
        public DeserializationChainCollection InternalRelationChain { get; set; }

    /// <summary>
    /// Gets or sets the ExternalRelationChain.
    /// </summary>
        public DeserializationChainCollection ExternalRelationChain { get; set; }

        /// <summary>
        /// Returns a string that represents the current object.
        /// </summary>
        /// <returns>A string that represents the current object.</returns>
        public override string ToString()
        {
            // Format is Name[internal]{external}; an empty section is left out, so a chain with no
            // relations prints just its name. Example: Order with one internal Line gives
            // "Order[Line\r\n]".
            return string.Format(
                "{0}{1}{2}",
                this.EntityName, 
                this.InternalRelationChain.Any() ? $"[{this.InternalRelationChain}]" : string.Empty,
                this.ExternalRelationChain.Any() ? $"{{{this.ExternalRelationChain}}}" : string.Empty);
        }
    }
}
