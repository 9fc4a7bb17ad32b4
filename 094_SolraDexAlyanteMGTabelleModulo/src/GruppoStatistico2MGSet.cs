/*
 * Data-contract collection of GruppoStatistico2MG entities whose behavior comes from
 * EntityCollection; its constructors just pass arguments through.
 */
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;
using System.Xml.Serialization;
using SolraDex.AlyCE.DomainModel;

namespace SolraDex.Alyante.MG_TabelleModulo
{
	[DataContract]
	public class GruppoStatistico2MGSet : EntityCollection<GruppoStatistico2MG>
	{
		#region Costruttori

		public GruppoStatistico2MGSet()
		{
		}

		public GruppoStatistico2MGSet(List<GruppoStatistico2MG> list)
			: base(list)
		{
		}

		/// <summary>
		/// Any BaseEntity may be passed; this constructor does no type check.
		/// </summary>
		public GruppoStatistico2MGSet(BaseEntity entity)
			: base(entity)
		{
		}

		#endregion
		
	}
}
