/*
 * Keeps DepositoMG entities in a data-contract collection, built empty, from a list, or under a
 * parent BaseEntity, with no attach logic of its own.
 */
using System.Collections.Generic;
using SolraDex.AlyCE.DomainModel;
using System.Runtime.Serialization;

			namespace SolraDex.Alyante.MG_TabelleModulo
{
	#region DepositoMG
	[DataContract]
	public class DepositoMGSet : SolraDex.AlyCE.DomainModel.EntityCollection<DepositoMG>
	{
		public DepositoMGSet()
		{
		}

		public DepositoMGSet(List<DepositoMG> list)
			: base(list)
		{ }

		public DepositoMGSet(BaseEntity entity)
			: base(entity)
		{ }
	}

		/// <summary>
		/// An empty validation holder that has only a parameterless constructor.
		/// </summary>
		public class DepositoMG_Validations
	{
		public DepositoMG_Validations() { }
	}
	#endregion
}
