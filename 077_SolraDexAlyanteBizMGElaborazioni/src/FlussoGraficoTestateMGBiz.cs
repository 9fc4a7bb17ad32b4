using System;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Services;
using SolraDex.Alyante.MG_Elaborazioni;
using SolraDex.AlyCE.Dal;

namespace SolraDex.Alyante.Biz.MG_Elaborazioni
{
    ///<summary>
    /// Rappresenta il custom biz per la gestione di FlussoGraficoTestateMG.
    /// Tali metodi verranno esposti lato client ai BLR ed eseguiti lato server.
    ///</summary>
    public class FlussoGraficoTestateMGBiz
        : BaseBiz<FlussoGraficoTestateMG, FlussoGraficoTestateMG.FlussoGraficoTestateMGKey, FlussoGraficoTestateMGSet>,
        IFlussoGraficoTestateMGBiz
    {
        #region [FlussoGraficoTestateMGBiz Constructor]
        /// <summary>
        /// [Obsolete] Utilizzato solo da MetaDataPAL per la creazione del BIZ
        /// </summary>
        [Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
        public FlussoGraficoTestateMGBiz()
        {
        }

        #endregion

        /// <summary>
        /// Name of the MetaData associated to FlussoGraficoTestateMGBiz 
        /// </summary>
        protected override string MetaDataBizName
        {
            // Metadata is looked up under the constant biz name below.
            get { return Informations.BizName; }
        }

        /// <summary>
        /// Static informations about FlussoGraficoTestateMGBiz 
        /// </summary>
        public new static class Informations
        {
            /// <summary>
            /// Name of the FlussoGraficoTestateMGBiz
            /// </summary>
            public const string BizName = "FlussoGraficoTestateMGBiz";
        }
    }
}
