/*
 * Serializable collection type for GruppoStatistico1MG entities; it inherits its behavior from
 * EntityCollection and only forwards constructor arguments.
 */
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;
using System.Xml.Serialization;
using SolraDex.AlyCE.DomainModel;

namespace SolraDex.Alyante.MG_TabelleModulo
{
	[DataContract]
	public class GruppoStatistico1MGSet : EntityCollection<GruppoStatistico1MG>
	{
		#region Costruttori

		public GruppoStatistico1MGSet()
		{
		}

		/// <summary>
		/// The list goes to the base unchanged; null is not rejected here.
		/// </summary>
		public GruppoStatistico1MGSet(List<GruppoStatistico1MG> list)
			: base(list)
		{
		}

		public GruppoStatistico1MGSet(BaseEntity entity)
			: base(entity)
		{
		}

		#endregion
		
	}
}
