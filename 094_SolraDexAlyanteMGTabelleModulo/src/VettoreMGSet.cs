/*
 * Data-contract-serializable collection of VettoreMG entities; each constructor hands its argument
 * straight to the EntityCollection base.
 */
using System.Runtime.Serialization;
using SolraDex.Alyante.MG_TabelleModulo;

namespace SolraDex.Alyante.MG_TabelleModulo
{
	[DataContract]
	public class VettoreMGSet : SolraDex.AlyCE.DomainModel.EntityCollection<VettoreMG>
	{
		
		public VettoreMGSet() {}
		
		public VettoreMGSet(System.Collections.Generic.List<VettoreMG> list) : base(list)
		{
		}
		
		public VettoreMGSet(SolraDex.AlyCE.DomainModel.BaseEntity entity) : base(entity)
		{

		}
	}
}
