/*
 * Business class for TipoProgettoPD, typed on entity, key and set and implementing
 * ITipoProgettoPDBiz; its biz name appears both as an override and as a constant.
 */
namespace SolraDex.Alyante.Biz.PD_TabelleModulo
{
	using SolraDex.AlyCE.Biz;
	using SolraDex.Alyante.PD_TabelleModulo;

	public class TipoProgettoPDBiz : BaseBiz<TipoProgettoPD, TipoProgettoPD.TipoProgettoPDKey, TipoProgettoPDSet>, ITipoProgettoPDBiz
	{
		/// <summary>
		/// The obsolete attribute has its error flag set to true, so any direct call to this
		/// constructor fails to compile; the message points to BizFactory.
		/// </summary>
		[System.Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
		public TipoProgettoPDBiz()
		{
		}

		protected override string MetaDataBizName { get { return "TipoProgettoPDBiz"; } }

        /// <summary>
        /// Raccoglie le informazioni del BIZ
        /// </summary>
		public static class Informations
		{
			/// <summary>
			/// Same text that MetaDataBizName returns, available where a compile-time constant is
			/// needed.
			/// </summary>
			public const string BizName = "TipoProgettoPDBiz";
		}
	}
}
