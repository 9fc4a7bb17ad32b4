/*
 * Data-contract collection for MarcaMG entities; its behavior is inherited from EntityCollection,
 * and the constructors only pass arguments on.
 */
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;
using System.Xml.Serialization;
using SolraDex.AlyCE.DomainModel;

namespace SolraDex.Alyante.MG_TabelleModulo
{
	[DataContract]
	public class MarcaMGSet : EntityCollection<MarcaMG>
	{
		#region Costruttori

		public MarcaMGSet()
		{
		}

		public MarcaMGSet(List<MarcaMG> list)
			: base(list)
		{
		}

		/// <summary>
		/// Accepts any BaseEntity; its type is not checked here.
		/// </summary>
		public MarcaMGSet(BaseEntity entity)
			: base(entity)
		{
		}

		#endregion
		
	}
}
