/*
 * Collects FamigliaMG entities under a data-contract type built on EntityCollection, with no logic
 * of its own.
 */
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;
using System.Xml.Serialization;
using SolraDex.AlyCE.DomainModel;

namespace SolraDex.Alyante.MG_TabelleModulo
{
	[DataContract]
	public class FamigliaMGSet : EntityCollection<FamigliaMG>
	{
		#region Costruttori

		public FamigliaMGSet()
		{
		}

		/// <summary>
		/// The list is passed to the base without any check here.
		/// </summary>
		public FamigliaMGSet(List<FamigliaMG> list)
			: base(list)
		{
		}

		public FamigliaMGSet(BaseEntity entity)
			: base(entity)
		{
		}

		#endregion
		
	}
}
