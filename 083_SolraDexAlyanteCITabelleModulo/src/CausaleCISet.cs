/*
 * Defines a typed collection of CausaleCI entities, marked for data-contract serialization. Its
 * three constructors pass straight to EntityCollection: empty, filled from a list, or tied to an
 * owning BaseEntity.
 */
namespace SolraDex.Alyante.CI_TabelleModulo
{
    using System.Runtime.Serialization;
    using System.Collections.Generic;
    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.Services;
    using SolraDex.AlyCE.Biz;
    using SolraDex.Alyante.CO_TabelleModulo;	
	
	
    #region DataContract
    [DataContract]
    #endregion
    public class CausaleCISet : EntityCollection<CausaleCI>
    {
        public CausaleCISet() : base() { }
        public CausaleCISet(List<CausaleCI> list) : base(list) { }
        public CausaleCISet(BaseEntity entity) : base(entity) { }
    }
}
