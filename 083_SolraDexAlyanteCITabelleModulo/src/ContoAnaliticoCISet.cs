/*
 * Typed, data-contract-serializable collection of ContoAnaliticoCI entities. Unlike the sets that
 * override AttachEntity, it adds no parent linking, and each constructor simply forwards to
 * EntityCollection.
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
    public class ContoAnaliticoCISet : EntityCollection<ContoAnaliticoCI>
    {
        public ContoAnaliticoCISet() : base() { }
        public ContoAnaliticoCISet(List<ContoAnaliticoCI> list) : base(list) { }
        public ContoAnaliticoCISet(BaseEntity entity) : base(entity) { }
    }
}
