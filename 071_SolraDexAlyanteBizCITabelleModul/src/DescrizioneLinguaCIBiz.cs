/*
 * Business object for DescrizioneLinguaCI records. Every operation comes from BaseBiz over the
 * entity, its key and its set, and the class only supplies its biz name, along with a constant
 * copy of that name in Informations.
 */
#pragma warning disable 1591

namespace SolraDex.Alyante.Biz.CI_TabelleModulo
{
	using System;
	using System.Diagnostics.CodeAnalysis;
	using System.Linq.Expressions;
	using SolraDex.Alyante.CI_TabelleModulo;
	using SolraDex.AlyCE.Shared.Contracts.DomainModel;
	using SolraDex.AlyCE.Shared.Contracts.Biz;
	using SolraDex.AlyCE.Biz;
	using SolraDex.AlyCE.Common;
	using SolraDex.AlyCE.DomainModel;

	/// <summary>
	/// Implementation of IDescrizioneLinguaCIBiz interface.
	/// </summary>
	public class DescrizioneLinguaCIBiz : BaseBiz<DescrizioneLinguaCI, DescrizioneLinguaCI.DescrizioneLinguaCIKey, DescrizioneLinguaCISet>, IDescrizioneLinguaCIBiz
	{
		#region Ctor

		#pragma warning disable
		/// <summary>
		/// An Obsolete attribute at error level blocks direct construction at compile time, so
		/// instances are obtained through BizFactory.
		/// </summary>
		[Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
		public DescrizioneLinguaCIBiz()
		{
		}
		#pragma warning restore
		#endregion

		#region private functions

		/// <summary>
		/// Returns the same text as Informations.BizName and as the matching Dal class.
		/// </summary>
		protected override string MetaDataBizName
		{
			get
			{
				return "DescrizioneLinguaCIBiz";
			}
		}
		#endregion

		#region Nested type: Informations

		/// <summary>
		/// Informazioni di questo tipo <see cref="DescrizioneLinguaCIBiz"/>.
		/// </summary>
		public static class Informations
		{
			/// <summary>
			/// Il nome del business <see cref="DescrizioneLinguaCIBiz"/>
			/// </summary>
			public const string BizName = "DescrizioneLinguaCIBiz";
		}
		#endregion
	}
}
