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
	/// Business class per <see cref="TurnoLavoroDipendentePDBiz"/>.
	/// </summary>
	public class TurnoLavoroDipendentePDBiz : BaseBiz<TurnoLavoroDipendentePD, TurnoLavoroDipendentePD.TurnoLavoroDipendentePDKey, TurnoLavoroDipendentePDSet>,
		Alyante.PD_TabelleModulo.ITurnoLavoroDipendentePDBiz, ITypedBiz<TurnoLavoroDipendentePD, TurnoLavoroDipendentePD.TurnoLavoroDipendentePDKey, TurnoLavoroDipendentePDSet>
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
			/// Shared with TurnoLavoroDipendentePDBizDal, which returns this same value as its
			/// metadata name.
			/// </summary>
			public const string BizName = "TurnoLavoroDipendentePDBiz";
		}

		#region Obsolete
		#region Constructors

		/// <summary>
		/// Deprecato: Utilizzare il Factory per creare l'istanza
		/// </summary>
		[Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
		public TurnoLavoroDipendentePDBiz()
		{
		}

		#endregion
		#endregion Obsolete
	}
}
