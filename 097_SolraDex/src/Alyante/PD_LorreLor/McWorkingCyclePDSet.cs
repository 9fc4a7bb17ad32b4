/*
 * Holds McWorkingCyclePD entities as a data-contract collection; each of its three constructors
 * only passes its argument, or nothing, to the matching EntityCollection constructor.
 */
using System.Collections.Generic;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;


namespace SolraDex.Alyante.PD_LorreLor { 
    [DataContract()]
    public class McWorkingCyclePDSet : EntityCollection<McWorkingCyclePD>
    {
        public McWorkingCyclePDSet() : base() { }
        public McWorkingCyclePDSet(List<McWorkingCyclePD> list) : base(list) { }
        public McWorkingCyclePDSet(BaseEntity entity) : base(entity) { }
    }
}
