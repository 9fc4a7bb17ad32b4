/*
 * Keeps DescrizioneLinguaMG entities in a data-contract collection. It can be built empty, from a
 * list, or under any BaseEntity parent, and it adds no attach logic of its own.
 */
using System.Collections.Generic;
using SolraDex.AlyCE.DomainModel;
using System.Runtime.Serialization;

			namespace SolraDex.Alyante.MG_TabelleModulo
{
	#region DescrizioneLinguaMG
	[DataContract]
	public class DescrizioneLinguaMGSet : SolraDex.AlyCE.DomainModel.EntityCollection<DescrizioneLinguaMG>
	{
		public DescrizioneLinguaMGSet()
		{
		}

		public DescrizioneLinguaMGSet(List<DescrizioneLinguaMG> list)
			: base(list)
		{ }

		public DescrizioneLinguaMGSet(BaseEntity entity)
			: base(entity)
		{ }
	}

		/// <summary>
		/// An empty validation holder that has only a parameterless constructor.
		/// </summary>
		public class DescrizioneLinguaMG_Validations
	{
		public DescrizioneLinguaMG_Validations() { }
	}
	#endregion
}
