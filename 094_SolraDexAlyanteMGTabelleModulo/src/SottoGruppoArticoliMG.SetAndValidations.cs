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
	#region SottoGruppoArticoliMGSet
	/// <summary>
	/// Model a list of <see cref="SolraDex.Alyante.MG_TabelleModulo.SottoGruppoArticoliMG"/> entities.
	/// </summary>
	[DataContract]
	public class SottoGruppoArticoliMGSet : EntityCollection<SottoGruppoArticoliMG>
	{
		/// <summary>
		/// Initializes a new instance of the <see cref="SottoGruppoArticoliMGSet"/> class.
		/// </summary>
		public SottoGruppoArticoliMGSet()
			: base()
		{
		}

		/// <summary>
		/// Initializes a new instance of the <see cref="SottoGruppoArticoliMGSet"/> class.
		/// </summary>
		/// <param name="list">List of elements.</param>
		public SottoGruppoArticoliMGSet(List<SottoGruppoArticoliMG> list)
			: base(list)
		{
		}

		/// <summary>
		/// Initializes a new instance of the <see cref="SottoGruppoArticoliMGSet"/> class.
		/// </summary>
		/// <param name="entity">Parent entity.</param>
		public SottoGruppoArticoliMGSet(BaseEntity entity)
			: base(entity)
		{
		}
	}
	#endregion

	/// <summary>
	/// Model the validation class for the <see cref="SottoGruppoArticoliMG"/> entity.
	/// </summary>
	public class SottoGruppoArticoliMG_Validations 
	{
	}
}
