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
	/// Business class per <see cref="AttivitaGeneralePDBiz"/>.
	/// </summary>
	public class AttivitaGeneralePDBiz : BaseBiz<AttivitaGeneralePD, AttivitaGeneralePD.AttivitaGeneralePDKey, AttivitaGeneralePDSet>,
		Alyante.PD_TabelleModulo.IAttivitaGeneralePDBiz, ITypedBiz<AttivitaGeneralePD, AttivitaGeneralePD.AttivitaGeneralePDKey, AttivitaGeneralePDSet>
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
			/// AttivitaGeneralePDBizDal returns this same constant, so renaming it affects both
			/// classes.
			/// </summary>
			public const string BizName = "AttivitaGeneralePDBiz";
		}

		#region Obsolete
		#region Constructors

		/// <summary>
		/// Deprecato: Utilizzare il Factory per creare l'istanza
		/// </summary>
		[Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
		public AttivitaGeneralePDBiz()
		{
		}

		#endregion
		#endregion Obsolete
	}
}
