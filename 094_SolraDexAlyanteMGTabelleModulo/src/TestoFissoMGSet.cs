using System.Collections.Generic;
using SolraDex.AlyCE.DomainModel;
using System.Runtime.Serialization;
using SolraDex.Alyante.MG_TabelleModulo;


namespace SolraDex.Alyante.MG_TabelleModulo
{
	/// <summary>
	/// Serializable collection of fixed-text entities; construction is left to the base collection.
	/// </summary>
	[DataContract]
	public class ObberaFissoMGSet : EntityCollection<ObberaFissoMG>
	{
		public ObberaFissoMGSet() : base()
		{
		}
		public ObberaFissoMGSet(List<ObberaFissoMG> list) : base(list)
		{
		}

		public ObberaFissoMGSet(BaseEntity entity) : base(entity)
		{
		}
	}
}
