namespace SolraDex.Alyante.Biz.MG_TabelleModulo
{
    using System;
    using SolraDex.AlyCE.Biz;
    using SolraDex.Alyante.MG_TabelleModulo;

    /// <summary>
    /// Contiene l'implementazione della logica di business per la tabella AgenteMG.
    /// </summary>
    /// <remarks>
    /// Biz / <see cref="ITypedBiz{TEntity}"/> <c>AgenteMGBiz.cs</c> 
    /// </remarks>
    public class AgenteMGBiz : BaseBizWithDMS<AgenteMG, AgenteMG.AgenteMGKey, AgenteMGSet>, IAgenteMGBiz
    {
        /// <summary>
        /// Marked obsolete as an error, so direct construction fails to compile and instances come
        /// from BizFactory.
        /// </summary>
        [Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
        public AgenteMGBiz()
        {
        }

        protected override string MetaDataBizName
        {
            get { return Informations.BizName; }
        }

        /// <summary>
        /// Holds the biz name as a constant so the metadata override and callers share one value.
        /// </summary>
        public static class Informations
        {
            public const string BizName = "AgenteMGBiz";
        }
    }
}
