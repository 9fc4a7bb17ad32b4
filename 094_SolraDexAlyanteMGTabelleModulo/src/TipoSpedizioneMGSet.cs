/*
 * Serializable collection of TipoSpedizioneMG entities whose three constructors (empty, from a
 * list, or from a single entity) each forward straight to EntityCollection.
 */
using System.Collections.Generic;
using SolraDex.AlyCE.DomainModel;
using System.Runtime.Serialization;
using SolraDex.Alyante.MG_TabelleModulo;


namespace SolraDex.Alyante.MG_TabelleModulo
{
	[DataContract]
	public class TipoSpedizioneMGSet : EntityCollection<TipoSpedizioneMG>
	{
		public TipoSpedizioneMGSet() : base()
		{
		}
		public TipoSpedizioneMGSet(List<TipoSpedizioneMG> list) : base(list)
		{
		}

		public TipoSpedizioneMGSet(BaseEntity entity) : base(entity)
		{
		}
	}
}
