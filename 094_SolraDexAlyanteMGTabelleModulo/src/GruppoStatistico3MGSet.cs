/*
 * Gives GruppoStatistico3MG a data-contract collection type; construction is delegated to
 * EntityCollection, from a list, from one entity or with no argument.
 */
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;
using System.Xml.Serialization;
using SolraDex.AlyCE.DomainModel;

namespace SolraDex.Alyante.MG_TabelleModulo
{
	[DataContract]
	public class GruppoStatistico3MGSet : EntityCollection<GruppoStatistico3MG>
	{
		#region Costruttori

		/// <summary>
		/// The base parameterless constructor runs implicitly.
		/// </summary>
		public GruppoStatistico3MGSet()
		{
		}

		public GruppoStatistico3MGSet(List<GruppoStatistico3MG> list)
			: base(list)
		{
		}

		public GruppoStatistico3MGSet(BaseEntity entity)
			: base(entity)
		{
		}

		#endregion
		
	}
}
