/*
 * Serializable ImballoMG collection built on EntityCollection; each constructor forwards to a
 * matching base constructor or to the default one.
 */
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;
using System.Xml.Serialization;
using SolraDex.AlyCE.DomainModel;

namespace SolraDex.Alyante.MG_TabelleModulo
{
	[DataContract]
	public class ImballoMGSet : EntityCollection<ImballoMG>
	{
		#region Costruttori

		public ImballoMGSet()
		{
		}

		public ImballoMGSet(List<ImballoMG> list)
			: base(list)
		{
		}

		/// <summary>
		/// The entity reaches the base unchecked.
		/// </summary>
		public ImballoMGSet(BaseEntity entity)
			: base(entity)
		{
		}

		#endregion
		
	}
}
