/*
 * Data-access counterpart of AnagraficaDocumentoDittaMGBiz over the same entity, key and set
 * types, with all behaviour inherited from BaseDal. It overrides only MetaDataBizName, and it
 * returns the Biz class's name rather than its own.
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
    // *********************** class: AnagraficaDocumentoDittaMGBizDal ***********************

    /// <summary>
    /// Dal per il documento anagrafica.
    /// </summary>
    public class AnagraficaDocumentoDittaMGBizDal : SolraDex.AlyCE.Dal.BaseDal<SolraDex.Alyante.MG_Documenti.AnagraficaDocumentoDittaMG, SolraDex.Alyante.MG_Documenti.AnagraficaDocumentoDittaMG.AnagraficaDocumentoDittaMGKey, SolraDex.Alyante.MG_Documenti.AnagraficaDocumentoDittaMGSet>
    {
        // --------------
        // Nome MetaDati
        // --------------

        /// <summary>
        /// MetaDataBizName
        /// </summary>
        protected override string MetaDataBizName
        {
            // Must match AnagraficaDocumentoDittaMGBiz.Informations.BizName, so that Biz and Dal
            // report one metadata name.
            get { return "AnagraficaDocumentoDittaMGBiz"; }
        }

    }

}
