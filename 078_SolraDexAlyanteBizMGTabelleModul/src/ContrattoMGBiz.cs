namespace SolraDex.Alyante.Biz.MG_TabelleModulo
{
    using SolraDex.AlyCE.Services;

    /// <summary>
    /// Questa classe concreta deriva da un base generato dall'impact, e viene creata solo se non è
    /// già presente.
    /// Rappresenta il BIZ del documento <c>ContrattoMG</c>.
    /// <para>
    /// Utilizzare la classe <see cref="BizFactory"/> per ottenere una istanza del biz.
    /// </para>
    /// </summary>
    public class ContrattoMGBiz : SolraDex.AlyCE.Biz.BaseBiz<Alyante.MG_TabelleModulo.ContrattoMG, Alyante.MG_TabelleModulo.ContrattoMG.ContrattoMGKey, Alyante.MG_TabelleModulo.ContrattoMGSet>, Alyante.MG_TabelleModulo.IContrattoMGBiz
    {
        /// <summary>
		/// Inizializza una nuova istanza di <see cref="ContrattoMGBiz"/>.
		/// </summary>
		[System.Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
		public ContrattoMGBiz()
        {
        }

        /// <summary>
        /// Informazioni sul biz
        /// </summary>
        public static class Informations
        {
            /// <summary>
            /// Nome del biz.
            /// </summary>
            public const string BizName = "ContrattoMGBiz";
        }

        /// <summary>
		/// Nome del biz
		/// </summary>
		protected override string MetaDataBizName
        {
            // The framework looks up this business object's metadata by this name, so a mismatch
            // with the registered name breaks the lookup.
            get
            {
                // The literal duplicates Informations.BizName; a rename must update both, or the
                // constant and the metadata name will differ.
                return "ContrattoMGBiz";
            }
        }
    }
}
