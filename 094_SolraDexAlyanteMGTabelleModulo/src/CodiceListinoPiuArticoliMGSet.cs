using System.Collections.Generic;
using SolraDex.AlyCE.DomainModel;

namespace SolraDex.Alyante.MG_TabelleModulo
{
    /// <summary>
    /// Typed collection of CodiceListinoPiuArticoliMG price list code entities. The DataContract
    /// attribute allows serialization between tiers; empty, list and single-entity construction all
    /// go straight through to EntityCollection.
    /// </summary>
    [System.Runtime.Serialization.DataContractAttribute]
    public class CodiceListinoPiuArticoliMGSet : EntityCollection<CodiceListinoPiuArticoliMG>
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="CodiceListinoPiuArticoliMGSet" /> class.
        /// </summary>
        public CodiceListinoPiuArticoliMGSet() : base() {}
        /// <summary>
        /// Initializes a new instance of the <see cref="CodiceListinoPiuArticoliMGSet" /> class.
        /// </summary>
        /// <param name="list">The collection to copy.</param>
        public CodiceListinoPiuArticoliMGSet(List<CodiceListinoPiuArticoliMG> list) : base(list) {}
        /// <summary>
        /// Initializes a new instance of the <see cref="CodiceListinoPiuArticoliMGSet" /> class.
        /// </summary>
        /// <param name="entity">The entity to add.</param>
        public CodiceListinoPiuArticoliMGSet(BaseEntity entity) : base(entity) { }
    }
}
