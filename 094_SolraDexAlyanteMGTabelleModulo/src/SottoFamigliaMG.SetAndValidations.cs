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
	#region SottoFamigliaMGSet
	/// <summary>
	/// Model a list of <see cref="SolraDex.Alyante.MG_TabelleModulo.SottoFamigliaMG"/> entities.
	/// </summary>
	[DataContract]
	public class SottoFamigliaMGSet : EntityCollection<SottoFamigliaMG>
	{
		/// <summary>
		/// Initializes a new instance of the <see cref="SottoFamigliaMGSet"/> class.
		/// </summary>
		public SottoFamigliaMGSet()
			: base()
		{
		}

		/// <summary>
		/// Initializes a new instance of the <see cref="SottoFamigliaMGSet"/> class.
		/// </summary>
		/// <param name="list">List of elements.</param>
		public SottoFamigliaMGSet(List<SottoFamigliaMG> list)
			: base(list)
		{
		}

		/// <summary>
		/// Initializes a new instance of the <see cref="SottoFamigliaMGSet"/> class.
		/// </summary>
		/// <param name="entity">Parent entity.</param>
		public SottoFamigliaMGSet(BaseEntity entity)
			: base(entity)
		{
		}
	}
	#endregion

	/// <summary>
	/// Model the validation class for the <see cref="SottoFamigliaMG"/> entity.
	/// </summary>
	public class SottoFamigliaMG_Validations 
	{
	}
}
