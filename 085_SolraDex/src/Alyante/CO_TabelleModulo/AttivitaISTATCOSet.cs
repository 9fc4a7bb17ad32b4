/*
 * Gives AttivitaISTATCO entities their own collection type built on EntityCollection, marked as a
 * data contract so the whole set can be serialized as one object.
 */
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;
using System.Xml.Serialization;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validation;
using SolraDex.AlyCE.DomainModel.Security;
using SolraDex.AlyCE.Shared.Contracts;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.Biz;
using SolraDex.Alyante.CO_TabelleModulo;
namespace SolraDex.Alyante.CO_TabelleModulo
{
	[DataContract()]
	public class AttivitaISTATCOSet : EntityCollection<AttivitaISTATCO>
	{
		/// <summary>
		/// Each constructor only forwards its argument to the matching base constructor and adds no
		/// logic of its own.
		/// </summary>
		public AttivitaISTATCOSet()
			: base()
		{
		}
		public AttivitaISTATCOSet(List<AttivitaISTATCO> list)
            : base(list)
		{
		}
		public AttivitaISTATCOSet(BaseEntity entity)
            : base(entity)
		{
		}
	}
}
