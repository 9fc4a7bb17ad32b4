namespace SolraDex.Alyante.Biz.MG_TabelleModulo
{
    using SolraDex.AlyCE.Services;

    /// <summary>
    /// Questa classe concreta deriva da un base generato dall'impact, e viene creata solo se non è
    /// già presente.
    /// Rappresenta il BIZ del documento <c>CodiceListinoVenditaAcquistoMG</c>.
    /// <para>
    /// Utilizzare la classe <see cref="BizFactory"/> per ottenere una istanza del biz.
    /// </para>
    /// </summary>
    public class CodiceListinoVenditaAcquistoMGBiz : SolraDex.AlyCE.Biz.BaseBiz<Alyante.MG_TabelleModulo.CodiceListinoVenditaAcquistoMG, Alyante.MG_TabelleModulo.CodiceListinoVenditaAcquistoMG.CodiceListinoVenditaAcquistoMGKey, Alyante.MG_TabelleModulo.CodiceListinoVenditaAcquistoMGSet>, Alyante.MG_TabelleModulo.ICodiceListinoVenditaAcquistoMGBiz
    {
        /// <summary>
		/// Inizializza una nuova istanza di <see cref="CodiceListinoVenditaAcquistoMGBiz"/>.
		/// </summary>
		[System.Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
		public CodiceListinoVenditaAcquistoMGBiz()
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
            public const string BizName = "CodiceListinoVenditaAcquistoMGBiz";
        }

        /// <summary>
		/// Nome del biz
		/// </summary>
		protected override string MetaDataBizName
        {
            // The framework reads this name to look up the business object's metadata, so it must
            // match the name the metadata is registered under.
            get
            {
                // The literal repeats Informations.BizName; if the class is renamed, change both
                // values together, or callers using the constant and the metadata lookup will
                // disagree.
                return "CodiceListinoVenditaAcquistoMGBiz";
            }
        }
    }
}
