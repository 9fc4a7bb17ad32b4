/*
 * Data-access counterpart of AttivazioneLottiDocumentoMGBiz for the same entity, key and set, with
 * all behaviour inherited from BaseDal. Its only override returns the Biz class's name rather than
 * a Dal name.
 */
using System.Data.SqlClient;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.Dal;
using SolraDex.AlyCE.Dal.Metadata;
using SolraDex.AlyCE.Protocol;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared.Diagnostics;
using FACADE = SolraDex.Alyante.MG_Documenti;
using EXTENDIBILITY = SolraDex.Alyante.CO_Extendibility;
using System.Dynamic;

namespace SolraDex.Alyante.Biz.MG_Documenti
{
    // *********************** class: AttivazioneLottiDocumentoMGBizDal ***********************

    /// <summary>
    /// Dal per il documento anagrafica.
    /// </summary>
    public class AttivazioneLottiDocumentoMGBizDal : SolraDex.AlyCE.Dal.BaseDal<SolraDex.Alyante.MG_Documenti.AttivazioneLottiDocumentoMG, SolraDex.Alyante.MG_Documenti.AttivazioneLottiDocumentoMG.AttivazioneLottiDocumentoMGKey, SolraDex.Alyante.MG_Documenti.AttivazioneLottiDocumentoMGSet>
    {
        // --------------
        // Nome MetaDati
        // --------------

        /// <summary>
        /// MetaDataBizName
        /// </summary>
        protected override string MetaDataBizName
        {
            // Has to stay equal to AttivazioneLottiDocumentoMGBiz.Informations.BizName so that Biz
            // and Dal report one metadata name.
            get { return "AttivazioneLottiDocumentoMGBiz"; }
        }

    }

}
