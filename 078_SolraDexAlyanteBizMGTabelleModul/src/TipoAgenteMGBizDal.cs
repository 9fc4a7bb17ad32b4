namespace SolraDex.Alyante.Biz.MG_TabelleModulo
{
    using System.Data.Common;
    using SolraDex.AlyCE.Common;
    using SolraDex.AlyCE.Common.Authentication;
    using SolraDex.AlyCE.Common.Resources;
    using SolraDex.AlyCE.Dal;
    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.Services;
    using SolraDex.Alyante.MG_TabelleModulo;

    /// <summary>
    /// Contiene l'implementazione degli accessi ai dati per la tabella TipoAgenteMG.
    /// </summary>
    /// <remarks>
    /// Biz / <see cref="Dal"/>  <c>TipoAgenteMGBizDal.cs</c> 
    /// </remarks>
    public class TipoAgenteMGBizDal : BaseDal<TipoAgenteMG, TipoAgenteMG.TipoAgenteMGKey, TipoAgenteMGSet>
    {
        /// <summary>
        /// Must equal TipoAgenteMGBiz.Informations.BizName. It is repeated here as a literal, so
        /// the two must be changed together.
        /// </summary>
        protected override string MetaDataBizName
        {
            get { return "TipoAgenteMGBiz"; }
        }
    }
}
