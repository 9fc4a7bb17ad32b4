namespace SolraDex.FenriVia.WFO.Converters
{
    using System;
    using System.Collections.Generic;

    /// <summary>
    /// The Structure of informations of an Entity.
    /// </summary>
    /// <remarks>A list of additinal AdditionalRootProperty</remarks>
    public class EntityWFOConvertionInformations
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="EntityWFOConvertionInformations" /> class.
        /// </summary>
        public EntityWFOConvertionInformations()
        {
            // All collections start empty rather than null, so callers can add to them or
            // enumerate them without null checks.
            this.AliasAndSchemas = new Dictionary<string, string>();
            // The setters are public, so a caller can still replace these collections with null
            // after construction.
            this.ReadOnlyAlias = new List<string>();
            this.AdditionalRootProperties = new List<AdditionalRootProperty>();
        }

        /// <summary>
        /// Gets or sets the types alias and schema of Alyante on ContractAdapterSettings
        /// </summary>
        /// <remarks>
        /// This dictionary of types is used:
        ///  - for the discovery of the Ident selector;
        ///  - for the discovery of the Range value item.
        /// </remarks>
        /// <value>The types alias and schema.</value>
        public IDictionary<string, string> AliasAndSchemas { get; set; }

        /// <summary>
        /// Gets or sets the read only alias.
        /// </summary>
        /// <value>The read only alias.</value>
        public IList<string> ReadOnlyAlias { get; set; }

        /// <summary>
        /// Gets or sets the additional root properties.
        /// </summary>
        /// <value>The additional root properties.</value>
        public IList<AdditionalRootProperty> AdditionalRootProperties { get; set; }

        /// <summary>
        /// Gets or sets the document type.
        /// </summary>
        /// <value>The document type.</value>
        public decimal DocumentType { get; set; }
    }
}
