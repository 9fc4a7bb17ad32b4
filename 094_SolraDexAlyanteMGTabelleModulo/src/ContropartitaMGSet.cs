/*
 * Serializable typed collection of ContropartitaMG entities, built empty, from a list or from one
 * BaseEntity; each constructor just passes its argument to the EntityCollection base.
 */
using System.Runtime.Serialization;
using System.Collections.Generic;

using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.DomainModel;


namespace SolraDex.Alyante.MG_TabelleModulo
{
	[DataContract]
    public class ContropartitaMGSet : EntityCollection<ContropartitaMG>
	{
        public ContropartitaMGSet() { }
        public ContropartitaMGSet(List<ContropartitaMG> list) : base(list) { }
        public ContropartitaMGSet(BaseEntity entity) : base(entity) { }
	}
}
