/*
 * Data-access layer for AnagraficaDocumentoMG, relying entirely on BaseDal. Its one override
 * reports the Biz class's name, not a Dal name, as its metadata name.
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
    // *********************** class: AnagraficaDocumentoMGBizDal ***********************

    /// <summary>
    /// Dal per il documento anagrafica.
    /// </summary>
    public class AnagraficaDocumentoMGBizDal : SolraDex.AlyCE.Dal.BaseDal<SolraDex.Alyante.MG_Documenti.AnagraficaDocumentoMG, SolraDex.Alyante.MG_Documenti.AnagraficaDocumentoMG.AnagraficaDocumentoMGKey, SolraDex.Alyante.MG_Documenti.AnagraficaDocumentoMGSet>
    {

        // --------------
        // Nome MetaDati
        // --------------

        /// <summary>
        /// MetaDataBizName
        /// </summary>
        protected override string MetaDataBizName
        {
            // Has to match AnagraficaDocumentoMGBiz.Informations.BizName so that both layers use
            // the same name.
            get { return "AnagraficaDocumentoMGBiz"; }
        }

    }

}
