using System.Collections.Generic;
using System.Runtime.Serialization;
using System.ComponentModel.DataAnnotations;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.Common.ServiceUtilities;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;
using SolraDex.AlyCE.MetaData;
using SolraDex.AlyCE.MetaData.DataModel;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Protocol;
namespace SolraDex.Alyante.MG_TabelleModulo
{
	#region PrioritaContropartitaMGSet
	/// <summary>
	/// Model a list of <see cref="SolraDex.Alyante.MG_TabelleModulo.PrioritaContropartitaMG"/> entities.
	/// </summary>
	[DataContract]
	public class PrioritaContropartitaMGSet : EntityCollection<PrioritaContropartitaMG>
	{
		/// <summary>
		/// Initializes a new instance of the <see cref="PrioritaContropartitaMGSet"/> class.
		/// </summary>
		public PrioritaContropartitaMGSet()
			: base()
		{
		}

		/// <summary>
		/// Initializes a new instance of the <see cref="PrioritaContropartitaMGSet"/> class.
		/// </summary>
		/// <param name="list">List of elements.</param>
		public PrioritaContropartitaMGSet(List<PrioritaContropartitaMG> list)
			: base(list)
		{
		}

		/// <summary>
		/// Initializes a new instance of the <see cref="PrioritaContropartitaMGSet"/> class.
		/// </summary>
		/// <param name="entity">Parent entity.</param>
		public PrioritaContropartitaMGSet(BaseEntity entity)
			: base(entity)
		{
		}
	}
	#endregion

	/// <summary>
	/// Model the validation class for the <see cref="PrioritaContropartitaMG"/> entity.
	/// </summary>
	public class PrioritaContropartitaMG_Validations 
	{
	}
}
