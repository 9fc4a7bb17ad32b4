using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.Dal;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Services;
using SolraDex.Alyante.MG_Elaborazioni;

namespace SolraDex.Alyante.Biz.MG_Elaborazioni
{
    ///<summary>
    /// Rappresenta il custom dal per la gestione di FlussoGraficoTestateMG.
    /// Tali metodi verranno esposti lato client ai BLR ed eseguiti lato server.
    ///</summary>
    public class FlussoGraficoTestateMGBizDal : BaseDal<FlussoGraficoTestateMG, FlussoGraficoTestateMG.FlussoGraficoTestateMGKey, FlussoGraficoTestateMGSet>
    {
        /// <summary>
        /// Name of the MetaData associated to FlussoGraficoTestateMGBizDal 
        /// </summary>
        protected override string MetaDataBizName
        {
            // Shares the biz's metadata name, so the DAL and the biz resolve to the same metadata.
            get { return FlussoGraficoTestateMGBiz.Informations.BizName; }
        }
    }
}
