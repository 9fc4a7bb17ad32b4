/*
 * Serializable collection of TipoListinoParametricoMG entities whose three constructors (empty,
 * from a list, or from a single entity) each forward straight to the EntityCollection base.
 */
using System.Collections.Generic;
using SolraDex.AlyCE.DomainModel;
using System.Runtime.Serialization;
using SolraDex.Alyante.MG_TabelleModulo;


namespace SolraDex.Alyante.MG_TabelleModulo
{
	[DataContract]
	public class TipoListinoParametricoMGSet : EntityCollection<TipoListinoParametricoMG>
	{
		public TipoListinoParametricoMGSet() : base()
		{
		}
		public TipoListinoParametricoMGSet(List<TipoListinoParametricoMG> list) : base(list)
		{
		}

		public TipoListinoParametricoMGSet(BaseEntity entity) : base(entity)
		{
		}
	}
}
