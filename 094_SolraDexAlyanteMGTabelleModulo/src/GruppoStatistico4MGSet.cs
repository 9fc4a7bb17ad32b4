/*
 * Collection type for GruppoStatistico4MG marked for data-contract serialization; it adds no
 * members beyond constructors that forward to EntityCollection.
 */
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;
using System.Xml.Serialization;
using SolraDex.AlyCE.DomainModel;

namespace SolraDex.Alyante.MG_TabelleModulo
{
	[DataContract]
	public class GruppoStatistico4MGSet : EntityCollection<GruppoStatistico4MG>
	{
		#region Costruttori

		public GruppoStatistico4MGSet()
		{
		}

		/// <summary>
		/// Passes the list through with no null or content check.
		/// </summary>
		public GruppoStatistico4MGSet(List<GruppoStatistico4MG> list)
			: base(list)
		{
		}

		public GruppoStatistico4MGSet(BaseEntity entity)
			: base(entity)
		{
		}

		#endregion
		
	}
}
