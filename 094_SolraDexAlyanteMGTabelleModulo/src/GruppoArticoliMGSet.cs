/*
 * Types a data-contract collection of GruppoArticoliMG; its three constructors delegate to
 * EntityCollection and add nothing.
 */
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;
using System.Xml.Serialization;
using SolraDex.AlyCE.DomainModel;

namespace SolraDex.Alyante.MG_TabelleModulo
{
	[DataContract]
	public class GruppoArticoliMGSet : EntityCollection<GruppoArticoliMG>
	{
		#region Costruttori

		/// <summary>
		/// The base's parameterless constructor runs implicitly; nothing else happens.
		/// </summary>
		public GruppoArticoliMGSet()
		{
		}

		public GruppoArticoliMGSet(List<GruppoArticoliMG> list)
			: base(list)
		{
		}

		public GruppoArticoliMGSet(BaseEntity entity)
			: base(entity)
		{
		}

		#endregion
		
	}
}
