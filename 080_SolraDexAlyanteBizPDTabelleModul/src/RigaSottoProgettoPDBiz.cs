namespace SolraDex.Alyante.Biz.PD_TabelleModulo
{
	using System;
	using SolraDex.Alyante.PD_TabelleModulo;
	using SolraDex.AlyCE.Biz;
	using SolraDex.AlyCE.Common;
	using SolraDex.AlyCE.Dal;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.Shared.StoredProcedures;

	/// <summary>
	/// Business class per <see cref="RigaSottoProgettoPDBiz"/>.
	/// </summary>
	public class RigaSottoProgettoPDBiz : BaseBiz<RigaSottoProgettoPD, RigaSottoProgettoPD.RigaSottoProgettoPDKey, RigaSottoProgettoPDSet>,
		Alyante.PD_TabelleModulo.IRigaSottoProgettoPDBiz, ITypedBiz<RigaSottoProgettoPD, RigaSottoProgettoPD.RigaSottoProgettoPDKey, RigaSottoProgettoPDSet>
	{
		/// <summary>
		/// Gets the Biz.
		/// </summary>
		protected override string MetaDataBizName
		{
			get
			{
				return Informations.BizName;
			}
		}

		/// <summary>
		/// Informazioni sulla biz.
		/// </summary>
		public static class Informations
		{
			/// <summary>
			/// The metadata name is the class name as a string; it must match the class if either
			/// is renamed.
			/// </summary>
			public const string BizName = "RigaSottoProgettoPDBiz";
		}

		#region Obsolete
		#region Constructors

		/// <summary>
		/// Deprecato: Utilizzare il Factory per creare l'istanza
		/// </summary>
		[Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
		public RigaSottoProgettoPDBiz()
		{
		}

		#endregion
		#endregion Obsolete
	}
}
