/*
 * Exposes flow processing through IFlussoGraficoService by forwarding each call to one
 * FlussoGraficoMGBizCustomDal held per service instance. That object keeps the temporary table
 * names from its latest procedure run. As a result, GetRighe(int) and CleanTempTable act on the
 * tables made by the most recent GetTestata, GetTestataEntity, GetTestataEntityPrimaDbPoiAssegno
 * or ExecuteAndGetTableName call on the same service instance.
 */
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Dal;
using SolraDex.AlyCE.Services;
using SolraDex.Alyante.MG_Elaborazioni;

namespace SolraDex.Alyante.Biz.MG_Elaborazioni
{
    /// <summary>
    /// Mantis 3629 Modifiche elaborazione flussi
    /// </summary>
    public class FlussoGraficoService
        : IFlussoGraficoService, IServiceActivation
    {
        private FlussoGraficoMGBizCustomDal _dal;

        private FlussoGraficoMGBizCustomDal CurrentFlussoDal
        {
            // Created on first access and then kept, so table names survive between calls on this
            // service.
            get { return _dal ?? (_dal = new FlussoGraficoMGBizCustomDal()); }
        }

        /// <summary>
        /// <references from="Altro"/>
        /// </summary>
        /// <param name="parametersIn"></param>
        /// <returns></returns>
        public FlussoGraficoTestateMGSet GetTestataEntity(IDictionary<string, object> parametersIn)
        {
            return CurrentFlussoDal.GetTestateEntity(parametersIn);
        }

        public FlussoGraficoTestateMGSet GetTestataEntityPrimaDbPoiAssegno(IDictionary<string, object> parametersIn)
        {
            return CurrentFlussoDal.GetTestateEntityPrimaDbPoiAssegno(parametersIn);
        }

        /// <summary>
        /// <references from="Altro"/>
        /// </summary>
        /// <param name="flussoRet"></param>
        /// <param name="documento"></param>
        /// <returns></returns>
        public IEnumerable<IDictionary> GetRighe(FlussoReturn flussoRet, int documento)
        {
            // Reads from the table named in flussoRet rather than from instance state, so it works
            // with names from an earlier ExecuteAndGetTableName. The list of dictionaries is
            // returned as IEnumerable<IDictionary> through interface covariance.
            return CurrentFlussoDal.GetRighe(flussoRet, documento);
        }

        /// <summary>
        /// <references from="Altro"/>
        /// </summary>
        /// <param name="documento"></param>
        /// <returns></returns>
        public IEnumerable<IDictionary> GetRighe(int documento)
        {
            return CurrentFlussoDal.GetRighe(documento);
        }

        /// <summary>
        /// <references from="Altro"/>
        /// </summary>
        /// <param name="parametersIn"></param>
        /// <returns></returns>
        public TestateReturn GetTestata(IDictionary<string, object> parametersIn)
        {
            return CurrentFlussoDal.GetTestata(parametersIn);
        }

        /// <summary>
        /// <references from="Altro"/>
        /// </summary>
        /// <param name="parametersIn"></param>
        /// <returns></returns>
        public FlussoReturn ExecuteAndGetTableName(IDictionary<string, object> parametersIn)
        {
            return CurrentFlussoDal.ExecuteAndGetTableName(parametersIn);
        }

        public bool CleanTempTable()
        {
            // Drops the tables recorded by the most recent run on the shared data object.
            return CurrentFlussoDal.CleanTempTable();
        }
    }
}
