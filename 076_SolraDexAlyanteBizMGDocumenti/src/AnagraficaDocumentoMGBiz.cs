/*
 * Business component for the AnagraficaDocumentoMG entity, key and set, built on BaseBiz and
 * exposed through IAnagraficaDocumentoMGBiz, with no logic of its own beyond naming. The public
 * BizName constant and the MetaDataBizName override return the same string to the base class. The
 * parameterless constructor is obsolete with error set to true, so direct construction does not
 * compile and BizFactory must create instances.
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
using SolraDex.AlyCE.Common.Messages;
using SolraDex.Alyante.Biz.MG_Documenti;
using SolraDex.Alyante.CO_Extendibility;
using SolraDex.AlyCE.LongOperationEngine;

namespace SolraDex.Alyante.Biz.MG_Documenti
{
    /// <summary>
    /// Biz per il documento anagrafica.
    /// </summary>
    public class AnagraficaDocumentoMGBiz : SolraDex.AlyCE.Biz.BaseBiz<SolraDex.Alyante.MG_Documenti.AnagraficaDocumentoMG, SolraDex.Alyante.MG_Documenti.AnagraficaDocumentoMG.AnagraficaDocumentoMGKey, SolraDex.Alyante.MG_Documenti.AnagraficaDocumentoMGSet>, SolraDex.Alyante.MG_Documenti.IAnagraficaDocumentoMGBiz
    {

        /// <summary>
        /// Informations
        /// </summary>
        public static class Informations
        {
            /// <summary>
            /// Kept identical to the MetaDataBizName value below and to the name
            /// AnagraficaDocumentoMGBizDal reports.
            /// </summary>
            public const string BizName = "AnagraficaDocumentoMGBiz";
        }

        // --------------
        // costruttore
        // --------------
        /// <summary>
        /// AnagraficaDocumentoMGBiz
        /// </summary>
        [Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
        public AnagraficaDocumentoMGBiz()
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
            // Hard-coded rather than read from Informations.BizName, so a rename must touch both
            // places.
            get { return "AnagraficaDocumentoMGBiz"; }
        }

    }

}
