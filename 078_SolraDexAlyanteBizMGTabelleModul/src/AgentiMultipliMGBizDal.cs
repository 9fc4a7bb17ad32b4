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
    /// Contiene l'implementazione degli accessi ai dati per la tabella AgentiMultipliMG.
    /// </summary>
    /// <remarks>
    /// Biz / <see cref="Dal"/>  <c>AgentiMultipliMGBizDal.cs</c> 
    /// </remarks>
    public class AgentiMultipliMGBizDal : BaseDal<AgentiMultipliMG, AgentiMultipliMG.AgentiMultipliMGKey, AgentiMultipliMGSet>
    {
        /// <summary>
        /// Must equal AgentiMultipliMGBiz.Informations.BizName. It is a separate literal, so the
        /// two must be changed together.
        /// </summary>
        protected override string MetaDataBizName
        {
            get { return "AgentiMultipliMGBiz"; }
        }
    }
}
