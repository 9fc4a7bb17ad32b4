/*
 * Binds BaseBiz to the AnagraficaIntermedioCO entity, key and set types behind
 * IAnagraficaIntermedioCOBiz; it adds only a metadata name.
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

	public class AnagraficaIntermedioCOBiz : BaseBiz<AnagraficaIntermedioCO, AnagraficaIntermedioCO.AnagraficaIntermedioCOKey, AnagraficaIntermedioCOSet> ,  IAnagraficaIntermedioCOBiz
	{
		/// <summary>
		/// Obsolete with the error flag set, so any direct new AnagraficaIntermedioCOBiz() fails to
		/// compile; the message points to BizFactory.
		/// </summary>
		[Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
		public AnagraficaIntermedioCOBiz()
		{
		}

		protected override string MetaDataBizName
		{
			get { return "AnagraficaIntermedioCOBiz"; }
		}

		#region Informations

		/// <summary>
		/// The new modifier hides the base Informations class; BizName repeats the MetaDataBizName
		/// string.
		/// </summary>
		public new static class Informations
		{
			public const string BizName = "AnagraficaIntermedioCOBiz";
		}

		#endregion Informations
	}
}
