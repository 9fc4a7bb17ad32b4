/*
 * Business component for the AnagraficaDocumentoDittaMG entity, its key and its set, inheriting
 * all behaviour from BaseBiz and exposed through IAnagraficaDocumentoDittaMGBiz. Its only own
 * behaviour is naming: the public constant and the MetaDataBizName override give the base class
 * the same name string. The parameterless constructor is marked obsolete as an error, so writing
 * new AnagraficaDocumentoDittaMGBiz() fails to compile and instances come from BizFactory.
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
    public class AnagraficaDocumentoDittaMGBiz : SolraDex.AlyCE.Biz.BaseBiz<SolraDex.Alyante.MG_Documenti.AnagraficaDocumentoDittaMG, SolraDex.Alyante.MG_Documenti.AnagraficaDocumentoDittaMG.AnagraficaDocumentoDittaMGKey, SolraDex.Alyante.MG_Documenti.AnagraficaDocumentoDittaMGSet>, SolraDex.Alyante.MG_Documenti.IAnagraficaDocumentoDittaMGBiz
    {

        /// <summary>
        /// Informations
        /// </summary>
        public static class Informations
        {
            /// <summary>
            /// Must stay equal to MetaDataBizName below and to the name returned by
            /// AnagraficaDocumentoDittaMGBizDal.
            /// </summary>
            public const string BizName = "AnagraficaDocumentoDittaMGBiz";
        }

        // --------------
        // costruttore
        // --------------
        /// <summary>
        /// AnagraficaDocumentoDittaMGBiz
        /// </summary>
        [Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
        public AnagraficaDocumentoDittaMGBiz()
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
            // A separate literal, not Informations.BizName, so the two strings must be edited
            // together.
            get { return "AnagraficaDocumentoDittaMGBiz"; }
        }

    }

}
