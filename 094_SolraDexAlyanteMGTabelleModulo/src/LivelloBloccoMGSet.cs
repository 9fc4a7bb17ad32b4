/*
 * Names a data-contract collection of LivelloBloccoMG entities; its constructors hand a list or an
 * entity to EntityCollection, or call its default constructor.
 */
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;
using System.Xml.Serialization;
using SolraDex.AlyCE.DomainModel;

namespace SolraDex.Alyante.MG_TabelleModulo
{
	[DataContract]
	public class LivelloBloccoMGSet : EntityCollection<LivelloBloccoMG>
	{
		#region Costruttori

		public LivelloBloccoMGSet()
		{
		}

		/// <summary>
		/// No check of the list happens before the base call.
		/// </summary>
		public LivelloBloccoMGSet(List<LivelloBloccoMG> list)
			: base(list)
		{
		}

		public LivelloBloccoMGSet(BaseEntity entity)
			: base(entity)
		{
		}

		#endregion
		
	}
}
