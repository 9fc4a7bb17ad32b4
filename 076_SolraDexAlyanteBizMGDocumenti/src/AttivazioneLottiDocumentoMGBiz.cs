/*
 * Business component for the AttivazioneLottiDocumentoMG entity, key and set, inheriting
 * everything from BaseBiz and exposed through IAttivazioneLottiDocumentoMGBiz. It supplies only
 * its name, through a public constant and the MetaDataBizName override, which return the same
 * string. The constructor is obsolete as a compile error, so instances have to be obtained from
 * BizFactory.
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
    public class AttivazioneLottiDocumentoMGBiz : SolraDex.AlyCE.Biz.BaseBiz<SolraDex.Alyante.MG_Documenti.AttivazioneLottiDocumentoMG, SolraDex.Alyante.MG_Documenti.AttivazioneLottiDocumentoMG.AttivazioneLottiDocumentoMGKey, SolraDex.Alyante.MG_Documenti.AttivazioneLottiDocumentoMGSet>, SolraDex.Alyante.MG_Documenti.IAttivazioneLottiDocumentoMGBiz
    {

        /// <summary>
        /// Informations
        /// </summary>
        public static class Informations
        {
            /// <summary>
            /// Must equal MetaDataBizName below and the value returned by
            /// AttivazioneLottiDocumentoMGBizDal.
            /// </summary>
            public const string BizName = "AttivazioneLottiDocumentoMGBiz";
        }

        // --------------
        // costruttore
        // --------------
        /// <summary>
        /// AttivazioneLottiDocumentoMGBiz
        /// </summary>
        [Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
        public AttivazioneLottiDocumentoMGBiz()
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
            // Duplicates the constant as a literal, so the two strings have to change together.
            get { return "AttivazioneLottiDocumentoMGBiz"; }
        }

    }

}
