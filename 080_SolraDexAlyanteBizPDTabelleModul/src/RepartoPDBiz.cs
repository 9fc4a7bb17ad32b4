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
	/// Business class per <see cref="RepartoPDBiz"/>.
	/// </summary>
	public class RepartoPDBiz : BaseBizWithDMS<RepartoPD, RepartoPD.RepartoPDKey, RepartoPDSet>,
		Alyante.PD_TabelleModulo.IRepartoPDBiz, ITypedBiz<RepartoPD, RepartoPD.RepartoPDKey, RepartoPDSet>
	{
		/// <summary>
		/// Gets the Biz.
		/// </summary>
		protected override string MetaDataBizName
		{
			// This biz derives from BaseBizWithDMS rather than BaseBiz; only the metadata name is
			// set here.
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
			public const string BizName = "RepartoPDBiz";
		}

		#region Obsolete
		#region Constructors

		/// <summary>
		/// Deprecato: Utilizzare il Factory per creare l'istanza
		/// </summary>
		[Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
		public RepartoPDBiz()
		{
		}

		#endregion
		#endregion Obsolete
	}
}
