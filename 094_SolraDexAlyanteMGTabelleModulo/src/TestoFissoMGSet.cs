/*
 * Serializable collection of TestoFissoMG entities whose three constructors (empty, from a list,
 * or from a single entity) each forward straight to EntityCollection.
 */
using System.Collections.Generic;
using SolraDex.AlyCE.DomainModel;
using System.Runtime.Serialization;
using SolraDex.Alyante.MG_TabelleModulo;


namespace SolraDex.Alyante.MG_TabelleModulo
{
	[DataContract]
	public class TestoFissoMGSet : EntityCollection<TestoFissoMG>
	{
		public TestoFissoMGSet() : base()
		{
		}
		public TestoFissoMGSet(List<TestoFissoMG> list) : base(list)
		{
		}

		public TestoFissoMGSet(BaseEntity entity) : base(entity)
		{
		}
	}
}
