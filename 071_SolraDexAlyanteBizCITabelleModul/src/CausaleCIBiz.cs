/*
 * Business object for CausaleCI records, taking its reading and storage from BaseBiz over the
 * entity, its key and its set. Its one added query reads a causale by code and picks the linked
 * ControlloContiCollegati entry whose Segno matches the given sign. Instances come from
 * BizFactory, and the biz name it reports matches Informations.BizName.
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
	/// Implementation of ICausaleCIBiz interface.
	/// </summary>
	public class CausaleCIBiz : BaseBiz<CausaleCI, CausaleCI.CausaleCIKey, CausaleCISet>, ICausaleCIBiz, ICausaleBizContract
	{
		/// <summary>
		/// Read ControlloContoContract.
		/// </summary>
		/// <param name="codCausale">CausaleCI.CodCaus</param>
		/// <param name="segno">ControlloContoCI.Segno</param>
		/// <returns>IControlloContoContract</returns>
		public IControlloContoContract ReadControlloConto(string codCausale, decimal segno)
		{
			// Only CodCaus is set on the key, so the causale code alone identifies the record.
			CausaleCI entity = this.Read(new CausaleCI.CausaleCIKey { CodCaus = codCausale });
			if (entity == null || entity.ControlloContiCollegati == null)
			{
				return null;
			}

			// SingleOrDefault gives null when no linked entry has this Segno, and throws
			// InvalidOperationException when two or more do.
			return entity.ControlloContiCollegati.Where(c => c.Segno == segno).SingleOrDefault();
		}

		#region Ctor

		#pragma warning disable
		/// <summary>
		/// Setting the Obsolete error flag to true turns any direct use of this constructor into a
		/// compile error, which steers callers to BizFactory.
		/// </summary>
		[Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
		public CausaleCIBiz()
		{
		}
		#pragma warning restore
		#endregion

		#region private functions

		protected override string MetaDataBizName
		{
			get
			{
				return "CausaleCIBiz";
			}
		}
		#endregion

		#region Nested type: Informations

		/// <summary>
		/// Informazioni di questo tipo <see cref="CausaleCIBiz"/>.
		/// </summary>
		public static class Informations
		{
			/// <summary>
			/// Il nome del business <see cref="CausaleCIBiz"/>
			/// </summary>
			public const string BizName = "CausaleCIBiz";
		}
		#endregion
	}
}
