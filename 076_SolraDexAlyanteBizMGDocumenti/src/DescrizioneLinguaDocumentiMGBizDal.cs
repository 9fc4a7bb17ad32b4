/*
 * Data-access layer for DescrizioneLinguaDocumentiMG, with all behaviour from BaseDal. Its only
 * override returns the Biz class's name, not its own, as the metadata name.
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
    // *********************** class: DescrizioneLinguaDocumentiMGBizDal ***********************

    /// <summary>
    /// Dal per il documento anagrafica.
    /// </summary>
    public class DescrizioneLinguaDocumentiMGBizDal : SolraDex.AlyCE.Dal.BaseDal<SolraDex.Alyante.MG_Documenti.DescrizioneLinguaDocumentiMG, SolraDex.Alyante.MG_Documenti.DescrizioneLinguaDocumentiMG.DescrizioneLinguaDocumentiMGKey, SolraDex.Alyante.MG_Documenti.DescrizioneLinguaDocumentiMGSet>
    {
        // --------------
        // Nome MetaDati
        // --------------

        /// <summary>
        /// MetaDataBizName
        /// </summary>
        protected override string MetaDataBizName
        {
            // Must stay equal to DescrizioneLinguaDocumentiMGBiz.Informations.BizName so the
            // layers agree.
            get { return "DescrizioneLinguaDocumentiMGBiz"; }
        }

    }

}
