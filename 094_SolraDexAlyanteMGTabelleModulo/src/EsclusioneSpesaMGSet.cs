/*
 * Names a data-contract collection of EsclusioneSpesaMG entities; each constructor forwards its
 * argument unchanged to EntityCollection.
 */
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;
using System.Xml.Serialization;
using SolraDex.AlyCE.DomainModel;

namespace SolraDex.Alyante.MG_TabelleModulo
{
	[DataContract]
	public class EsclusioneSpesaMGSet : EntityCollection<EsclusioneSpesaMG>
	{
		#region Costruttori

		public EsclusioneSpesaMGSet()
		{
		}

		public EsclusioneSpesaMGSet(List<EsclusioneSpesaMG> list)
			: base(list)
		{
		}

		/// <summary>
		/// The BaseEntity goes to the base as given, with no null or type check here.
		/// </summary>
		public EsclusioneSpesaMGSet(BaseEntity entity)
			: base(entity)
		{
		}

		#endregion
		
	}
}
