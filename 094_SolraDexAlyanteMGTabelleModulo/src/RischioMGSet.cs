using System.Collections.Generic;
using SolraDex.AlyCE.DomainModel;

namespace SolraDex.Alyante.MG_TabelleModulo
{
    /// <summary>
    /// Typed collection of RischioMG entities. The DataContract attribute lets the set be
    /// serialized when passed between tiers; the three constructors only forward to the base
    /// collection.
    /// </summary>
    [System.Runtime.Serialization.DataContractAttribute]
    public class RischioMGSet : EntityCollection<RischioMG>
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="RischioMGSet" /> class.
        /// </summary>
        public RischioMGSet() : base() {}
        /// <summary>
        /// Initializes a new instance of the <see cref="RischioMGSet" /> class.
        /// </summary>
        /// <param name="list">The collection to copy.</param>
        public RischioMGSet(List<RischioMG> list) : base(list) {}
        /// <summary>
        /// Initializes a new instance of the <see cref="RischioMGSet" /> class.
        /// </summary>
        /// <param name="entity">The entity to add.</param>
        public RischioMGSet(BaseEntity entity) : base(entity) { }
    }
}
