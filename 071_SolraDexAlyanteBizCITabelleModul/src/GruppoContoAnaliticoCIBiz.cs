/*
 * Business object for GruppoContoAnaliticoCI records built on BaseBiz, adding a read by numeric
 * code that also checks the record's consistency. After loading by key, the declared Totlivelli
 * must equal the number of Configurazioni entries. A mismatch is logged when error logging is on
 * and is then raised as InvalidOperationException, while a missing record yields null.
 */
#pragma warning disable 1591

namespace SolraDex.Alyante.Biz.CI_TabelleModulo
{
	using System;
	using System.Diagnostics.CodeAnalysis;
	using System.Linq;
	using System.Linq.Expressions;
	using SolraDex.Alyante.CI_TabelleModulo;
	using SolraDex.AlyCE.Shared.Contracts.DomainModel;
	using SolraDex.AlyCE.Shared.Contracts.Biz;
	using SolraDex.AlyCE.Biz;
	using SolraDex.AlyCE.Common;
	using SolraDex.AlyCE.DomainModel;

	/// <summary>
	/// Implementation of IGruppoContoAnaliticoCIBiz interface.
	/// </summary>
	public class GruppoContoAnaliticoCIBiz : BaseBiz<GruppoContoAnaliticoCI, GruppoContoAnaliticoCI.GruppoContoAnaliticoCIKey, GruppoContoAnaliticoCISet>, IGruppoContoAnaliticoCIBiz, IGruppoContoAnaliticoBizContract
	{
		/// <summary>
		/// Read IGruppoContoAnaliticoContract.
		/// </summary>
		/// <param name="codiceConto">GruppoContoAnaliticoCI.Codice</param>
		/// <returns>IGruppoContoAnaliticoContract</returns>
		public IGruppoContoAnaliticoContract Read(decimal codiceConto)
		{
			// This calls the base Read that takes a key object, not this decimal overload, so
			// there is no recursion.
			GruppoContoAnaliticoCI entity = this.Read(new GruppoContoAnaliticoCI.GruppoContoAnaliticoCIKey { Codice = codiceConto });
			if (entity == null)
			{
				return entity;
			}

			var totlivelli = entity.Totlivelli;
			var countConfig = entity.Configurazioni.Count;
			// For example, Totlivelli 3 with 2 configurations gives the message 'TotLivelli' 3 are
			// different from number of configs 2.
			if (totlivelli != countConfig)
			{
				var message = string.Format("'TotLivelli' {0} are different from number of configs {1}", totlivelli, countConfig);
				if (Logger.IsErrorEnabled())
				{
					Logger.Error(message);
				}

				// The exception is thrown whether or not the error was logged.
				throw new InvalidOperationException(message);
			}

			return entity;
		}

		#region Ctor

		#pragma warning disable
		[Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
		public GruppoContoAnaliticoCIBiz()
		{
		}
		#pragma warning restore
		#endregion

		#region private functions

		protected override string MetaDataBizName
		{
			get
			{
				return "GruppoContoAnaliticoCIBiz";
			}
		}
		#endregion

		#region Nested type: Informations

		/// <summary>
		/// Informazioni di questo tipo <see cref="GruppoContoAnaliticoCIBiz"/>.
		/// </summary>
		public static class Informations
		{
			/// <summary>
			/// Il nome del business <see cref="GruppoContoAnaliticoCIBiz"/>
			/// </summary>
			public const string BizName = "GruppoContoAnaliticoCIBiz";
		}
		#endregion
	}
}
