namespace SolraDex.Alyante.Biz.MG_TabelleModulo
{
    using System;
    using SolraDex.AlyCE.Biz;
    using SolraDex.Alyante.MG_TabelleModulo;

    /// <summary>
    /// Contiene l'implementazione della logica di business per la tabella TipoAgenteMG.
    /// </summary>
    /// <remarks>
    /// Biz / <see cref="ITypedBiz{TEntity}"/> <c>TipoAgenteMGBiz.cs</c> 
    /// </remarks>
    public class TipoAgenteMGBiz : BaseBiz<TipoAgenteMG, TipoAgenteMG.TipoAgenteMGKey, TipoAgenteMGSet>, ITipoAgenteMGBiz
    {
        /// <summary>
        /// Marked obsolete as an error, so direct construction fails to compile and instances come
        /// from BizFactory.
        /// </summary>
        [Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
        public TipoAgenteMGBiz()
        {
        }

        protected override string MetaDataBizName
        {
            get { return Informations.BizName; }
        }

        /// <summary>
        /// Holds the biz name as a constant so the override and outside code share one value.
        /// </summary>
        public static class Informations
        {
            public const string BizName = "TipoAgenteMGBiz";
        }
    }
}
