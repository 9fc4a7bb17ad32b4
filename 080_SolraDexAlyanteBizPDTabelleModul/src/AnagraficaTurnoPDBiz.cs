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
	/// Business class per <see cref="AnagraficaTurnoPDBiz"/>.
	/// </summary>
	public class AnagraficaTurnoPDBiz : BaseBiz<AnagraficaTurnoPD, AnagraficaTurnoPD.AnagraficaTurnoPDKey, AnagraficaTurnoPDSet>,
		Alyante.PD_TabelleModulo.IAnagraficaTurnoPDBiz, ITypedBiz<AnagraficaTurnoPD, AnagraficaTurnoPD.AnagraficaTurnoPDKey, AnagraficaTurnoPDSet>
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
			/// The DAL of this biz returns this constant too, so both sides share one metadata
			/// name.
			/// </summary>
			public const string BizName = "AnagraficaTurnoPDBiz";
		}

		#region Obsolete
		#region Constructors

		/// <summary>
		/// Deprecato: Utilizzare il Factory per creare l'istanza
		/// </summary>
		[Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
		public AnagraficaTurnoPDBiz()
		{
		}

		#endregion
		#endregion Obsolete
	}
}
