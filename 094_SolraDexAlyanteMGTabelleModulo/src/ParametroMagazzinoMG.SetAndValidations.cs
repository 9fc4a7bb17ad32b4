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
	#region ParametroMagazzinoMGSet
	/// <summary>
	/// Model a list of <see cref="SolraDex.Alyante.MG_TabelleModulo.ParametroMagazzinoMG"/> entities.
	/// </summary>
	[DataContract]
	public class ParametroMagazzinoMGSet : EntityCollection<ParametroMagazzinoMG>
	{
		/// <summary>
		/// Initializes a new instance of the <see cref="ParametroMagazzinoMGSet"/> class.
		/// </summary>
		public ParametroMagazzinoMGSet()
			: base()
		{
		}

		/// <summary>
		/// Initializes a new instance of the <see cref="ParametroMagazzinoMGSet"/> class.
		/// </summary>
		/// <param name="list">List of elements.</param>
		public ParametroMagazzinoMGSet(List<ParametroMagazzinoMG> list)
			: base(list)
		{
		}

		/// <summary>
		/// Initializes a new instance of the <see cref="ParametroMagazzinoMGSet"/> class.
		/// </summary>
		/// <param name="entity">Parent entity.</param>
		public ParametroMagazzinoMGSet(BaseEntity entity)
			: base(entity)
		{
		}
	}
	#endregion

	/// <summary>
	/// Model the validation class for the <see cref="ParametroMagazzinoMG"/> entity.
	/// </summary>
	public class ParametroMagazzinoMG_Validations 
	{
	}
}
