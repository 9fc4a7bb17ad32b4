/*
 * Business object for ContoAnaliticoCI records built on BaseBiz, adding a Decode lookup that finds
 * an account by CodicePc01 and Conto through a search rather than a key read. A caller may narrow
 * the search with an extra SearchNode. The first match is returned as IContoAnaliticoContract, or
 * null when nothing matches.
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
	/// Implementation of IContoAnaliticoCIBiz interface.
	/// </summary>
	public class ContoAnaliticoCIBiz : BaseBiz<ContoAnaliticoCI, ContoAnaliticoCI.ContoAnaliticoCIKey, ContoAnaliticoCISet>, IContoAnaliticoCIBiz, IContoAnaliticoBizContract
	{
		/// <summary>
		/// Decode IContoAnaliticoContract.
		/// </summary>
		/// <param name="codicePc01">codicePc01</param>
		/// <param name="conto">conto</param>
		/// <param name="filter">filter</param>
		/// <returns>IContoAnaliticoContract</returns>
		public IContoAnaliticoContract Decode(decimal codicePc01, string conto, SearchNode filter)
		{
			// The set name passed here selects which entity set the search runs over.
			SimpleSearchRequestInfo request = new SimpleSearchRequestInfo("ContoAnaliticoCISet");
			request.AddSearch("CodicePc01", SearchComparer.Equal, codicePc01);
			request.AddSearch("Conto", SearchComparer.Equal, conto);
			// A null filter is skipped, so the search then uses only the two equality conditions.
			if (filter != null)
			{
				request.AddSearch(filter);
			}

			EntityCollection<BaseEntity> collection = this.Search(request);
			// Both a null collection and an empty one lead to a null result.
			if (collection == null || !collection.Any())
			{
				return null;
			}

			// If several records match, only the first one that Search returns is used and the
			// others are ignored.
			return (IContoAnaliticoContract)collection.First();
		}

		#region Ctor

		#pragma warning disable
		[Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
		public ContoAnaliticoCIBiz()
		{
		}
		#pragma warning restore
		#endregion

		#region private functions

		protected override string MetaDataBizName
		{
			get
			{
				return "ContoAnaliticoCIBiz";
			}
		}
		#endregion

		#region Nested type: Informations

		/// <summary>
		/// Informazioni di questo tipo <see cref="ContoAnaliticoCIBiz"/>.
		/// </summary>
		public static class Informations
		{
			/// <summary>
			/// Il nome del business <see cref="ContoAnaliticoCIBiz"/>
			/// </summary>
			public const string BizName = "ContoAnaliticoCIBiz";
		}
		#endregion
	}
}
