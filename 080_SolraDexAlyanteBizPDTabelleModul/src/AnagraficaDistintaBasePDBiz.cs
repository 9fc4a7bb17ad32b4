/*
 * Business class for the AnagraficaDistintaBasePD entity that inherits standard operations from
 * BaseBiz and adds CaricaDistintaBase, which passes its arguments to the typed data-access
 * stored-procedure loader and returns the rows unchanged. The typed data-access object is the base
 * CurrentDal, cast on each access. Instances come from BizFactory, since the parameterless
 * constructor is obsolete as an error.
 */
namespace SolraDex.Alyante.Biz.PD_TabelleModulo
{
	using System;
	using System.Collections.Generic;
	using System.Data.SqlClient;
	using SolraDex.Alyante.PD_TabelleModulo;
	using SolraDex.AlyCE.Biz;
	using SolraDex.AlyCE.Common;
	using SolraDex.AlyCE.Dal;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.Services;
	using SolraDex.AlyCE.Shared.StoredProcedures;

	/// <summary>
	/// Business class per <see cref="AnagraficaDistintaBasePDBiz"/>.
	/// </summary>
	public class AnagraficaDistintaBasePDBiz : BaseBiz<AnagraficaDistintaBasePD, AnagraficaDistintaBasePD.AnagraficaDistintaBasePDKey, AnagraficaDistintaBasePDSet>,
		Alyante.PD_TabelleModulo.IAnagraficaDistintaBasePDBiz, ITypedBiz<AnagraficaDistintaBasePD, AnagraficaDistintaBasePD.AnagraficaDistintaBasePDKey, AnagraficaDistintaBasePDSet>
	{

		/// <summary>
		/// The cast runs on every read and throws InvalidCastException if CurrentDal is not an
		/// AnagraficaDistintaBasePDBizDal.
		/// </summary>
		private AnagraficaDistintaBasePDBizDal CurrentTypedDal
		{
			get
			{
				return (AnagraficaDistintaBasePDBizDal)base.CurrentDal;
			}
		}

		public List<Dictionary<string, object>> CaricaDistintaBase(int ditta, string codiceArticolo, string varianteArticolo, long tipoDB, string codiceDB)
		{
			return CurrentTypedDal.LoadDisbaByStoredProcedure(ditta, codiceArticolo, varianteArticolo, tipoDB, codiceDB);
		}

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
			public const string BizName = "AnagraficaDistintaBasePDBiz";
		}

		#region Obsolete
		#region Constructors

		/// <summary>
		/// Deprecato: Utilizzare il Factory per creare l'istanza
		/// </summary>
		[Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
		public AnagraficaDistintaBasePDBiz()
		{
		}

		#endregion
		#endregion Obsolete
	}
}
