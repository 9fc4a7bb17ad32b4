using System.Collections.Generic;
using SolraDex.AlyCE.DomainModel;

namespace SolraDex.Alyante.MG_TabelleModulo
{
    /// <summary>
    /// Typed collection of RaggruppamentoCliForMG entities for customer and supplier groupings. It
    /// is marked DataContract so it can cross tiers, and each constructor simply delegates to
    /// EntityCollection.
    /// </summary>
    [System.Runtime.Serialization.DataContractAttribute]
    public class RaggruppamentoCliForMGSet : EntityCollection<RaggruppamentoCliForMG>
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="RaggruppamentoCliForMGSet" /> class.
        /// </summary>
        public RaggruppamentoCliForMGSet() : base() {}
        /// <summary>
        /// Initializes a new instance of the <see cref="RaggruppamentoCliForMGSet" /> class.
        /// </summary>
        /// <param name="list">The collection to copy.</param>
        public RaggruppamentoCliForMGSet(List<RaggruppamentoCliForMG> list) : base(list) {}
        /// <summary>
        /// Initializes a new instance of the <see cref="RaggruppamentoCliForMGSet" /> class.
        /// </summary>
        /// <param name="entity">The entity to add.</param>
        public RaggruppamentoCliForMGSet(BaseEntity entity) : base(entity) { }
    }
}
