/*
 * Business component for the DescrizioneLinguaDocumentiMG entity, key and set, built on BaseBiz
 * and exposed through IDescrizioneLinguaDocumentiMGBiz. Apart from naming it adds nothing: the
 * public constant and the MetaDataBizName override return the same string. Because the
 * parameterless constructor is obsolete with error set to true, calling it does not compile and
 * BizFactory is the way to get an instance.
 */
using System;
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
    /// <summary>
    /// Biz per il documento anagrafica.
    /// </summary>
    public class DescrizioneLinguaDocumentiMGBiz : SolraDex.AlyCE.Biz.BaseBiz<SolraDex.Alyante.MG_Documenti.DescrizioneLinguaDocumentiMG, SolraDex.Alyante.MG_Documenti.DescrizioneLinguaDocumentiMG.DescrizioneLinguaDocumentiMGKey, SolraDex.Alyante.MG_Documenti.DescrizioneLinguaDocumentiMGSet>, SolraDex.Alyante.MG_Documenti.IDescrizioneLinguaDocumentiMGBiz
    {

        /// <summary>
        /// Informations
        /// </summary>
        public static class Informations
        {
            /// <summary>
            /// Must equal MetaDataBizName below and the value returned by
            /// DescrizioneLinguaDocumentiMGBizDal.
            /// </summary>
            public const string BizName = "DescrizioneLinguaDocumentiMGBiz";
        }

        // --------------
        // costruttore
        // --------------
        /// <summary>
        /// DescrizioneLinguaDocumentiMGBiz
        /// </summary>
        [Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
        public DescrizioneLinguaDocumentiMGBiz()
        {
        }

        // --------------
        // Nome MetaDati
        // --------------

        /// <summary>
        /// MetaDataBizName
        /// </summary>
        protected override string MetaDataBizName
        {
            // A literal copy of Informations.BizName; change both together.
            get { return "DescrizioneLinguaDocumentiMGBiz"; }
        }

    }

}
