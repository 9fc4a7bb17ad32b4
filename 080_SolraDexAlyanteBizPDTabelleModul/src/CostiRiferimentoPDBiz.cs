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
	/// Business class per <see cref="CostiRiferimentoPDBiz"/>.
	/// </summary>
	public class CostiRiferimentoPDBiz : BaseBiz<CostiRiferimentoPD, CostiRiferimentoPD.CostiRiferimentoPDKey, CostiRiferimentoPDSet>,
		Alyante.PD_TabelleModulo.ICostiRiferimentoPDBiz, ITypedBiz<CostiRiferimentoPD, CostiRiferimentoPD.CostiRiferimentoPDKey, CostiRiferimentoPDSet>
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
			/// Also used by DipendentePDBiz through the biz factory when reading employees.
			/// </summary>
			public const string BizName = "CostiRiferimentoPDBiz";
		}

		#region Obsolete
		#region Constructors

		/// <summary>
		/// Deprecato: Utilizzare il Factory per creare l'istanza
		/// </summary>
		[Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
		public CostiRiferimentoPDBiz()
		{
		}

		#endregion
		#endregion Obsolete

	}
}
