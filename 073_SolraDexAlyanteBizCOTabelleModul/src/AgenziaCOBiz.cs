/*
 * Binds BaseBiz to the AgenziaCO entity, key and set types and exposes it as IAgenziaCOBiz. The
 * only thing it adds is its metadata name.
 */
namespace SolraDex.Alyante.Biz.CO_TabelleModulo
{
using System;
using SolraDex.AlyCE.Dal.Neo;
using System.Linq.Expressions;
using SolraDex.AlyCE.DomainModel;
using SolraDex.Data.Linq;
using SolraDex.Linq;

	using SolraDex.Alyante.CO_TabelleModulo;

	using SolraDex.AlyCE.Biz;
	using SolraDex.AlyCE.Common;

	public class AgenziaCOBiz : BaseBiz<AgenziaCO, AgenziaCO.AgenziaCOKey, AgenziaCOSet> ,  IAgenziaCOBiz
	{
		/// <summary>
		/// Marked obsolete as an error, so any direct new AgenziaCOBiz() fails to compile.
		/// </summary>
		[Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
		public AgenziaCOBiz()
		{
		}

		protected override string MetaDataBizName
		{
			get { return "AgenziaCOBiz"; }
		}

		#region Informations

		public new static class Informations
		{
			public const string BizName = "AgenziaCOBiz";
		}

		#endregion Informations
	}
}
