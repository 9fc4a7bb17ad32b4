using System.Collections.Generic;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;

namespace SolraDex.Alyante.MG_TabelleModulo
{
	/// <summary>
	/// Serializable collection of SpesaVariaMG entities; every constructor defers to EntityCollection.
	/// </summary>
	[DataContract]
	public class SpesaVariaMGSet : EntityCollection<SpesaVariaMG>
	{
		public SpesaVariaMGSet()
		{
		}

		public SpesaVariaMGSet(List<SpesaVariaMG> list)
			: base(list)
		{
		}

		public SpesaVariaMGSet(BaseEntity entity)
			: base(entity)
		{
		}
	}

	/// <summary>
	/// Holds no rules; SpesaVariaMG entities get no checks from here.
	/// </summary>
	public class SpesaVariaMG_Validations
	{
	}
}
