/*
 * Serializable collection of SpedizioniereMG entities whose three constructors (empty, from a
 * list, or from a single entity) each forward straight to EntityCollection.
 */
using System.Collections.Generic;
using SolraDex.AlyCE.DomainModel;
using System.Runtime.Serialization;
using SolraDex.Alyante.MG_TabelleModulo;


namespace SolraDex.Alyante.MG_TabelleModulo
{
	[DataContract]
	public class SpedizioniereMGSet : EntityCollection<SpedizioniereMG>
	{
		public SpedizioniereMGSet() : base()
		{
		}
		public SpedizioniereMGSet(List<SpedizioniereMG> list) : base(list)
		{
		}

		public SpedizioniereMGSet(BaseEntity entity) : base(entity)
		{
		}
	}
}
