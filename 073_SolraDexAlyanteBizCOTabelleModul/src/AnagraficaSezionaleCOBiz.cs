/*
 * Binds BaseBiz to the AnagraficaSezionaleCO entity, key and set types behind
 * IAnagraficaSezionaleCOBiz; it adds only a metadata name.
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

	public class AnagraficaSezionaleCOBiz : BaseBiz<AnagraficaSezionaleCO, AnagraficaSezionaleCO.AnagraficaSezionaleCOKey, AnagraficaSezionaleCOSet> ,  IAnagraficaSezionaleCOBiz
	{
		/// <summary>
		/// Obsolete with the error flag set, so any direct new AnagraficaSezionaleCOBiz() fails to
		/// compile; the message points to BizFactory.
		/// </summary>
		[Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
		public AnagraficaSezionaleCOBiz()
		{
		}

		protected override string MetaDataBizName
		{
			get { return "AnagraficaSezionaleCOBiz"; }
		}

		#region Informations

		/// <summary>
		/// The new modifier hides the base Informations class; BizName repeats the MetaDataBizName
		/// string.
		/// </summary>
		public new static class Informations
		{
			public const string BizName = "AnagraficaSezionaleCOBiz";
		}

		#endregion Informations
	}
}
