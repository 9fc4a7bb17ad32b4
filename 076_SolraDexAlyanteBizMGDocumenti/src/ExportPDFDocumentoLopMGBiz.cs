using System;

using SolraDex.Alyante.MG_Documenti;
using SolraDex.AlyCE.LongOperationEngine;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.Interop.Configurations;

namespace SolraDex.Alyante.Biz.MG_Documenti
{
    /// <summary>
    /// Biz per LongOperation che permette di esportare in formato PDF i documenti modulare.
    /// </summary>
    public class ExportPDFDocumentoLopMGBiz : BaseLongOperationBiz<ExportPDFDocumentoLopMG>, IExportPDFDocumentoLopMGBiz, ILongOperationBiz
    {
        public override void InitializeSession()
        {
            // The base session setup runs first, so the configuration added below lands in a
            // session that is already initialised.
            base.InitializeSession();
            ISession session = FrameworkServices.Session;
            ComWrapperAppConfigInfo cmInfo = new ComWrapperAppConfigInfo();
            // This cast throws InvalidCastException if the framework session does not implement
            // IClientSession.
            IClientSession clientSession = (IClientSession)session;
            // The desktop application configuration is added to the session, so the PDF export
            // running in the background reads the same settings as the client.
            clientSession.ApplicationConfiguration.AddConfiguration(cmInfo);
        }

        /// <summary>
        /// Non utilizzare il costruttore diretto, quando si vuole effettuare il consumo del servizio remoto
        /// si deve ottenere un'interfaccia verso la BizFactory e da qui consumare il servizio.
        /// </summary>
        [Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
        public ExportPDFDocumentoLopMGBiz()
        {
        }

        #region Proprietà dell'oggetto biz

        /// <summary>
        /// Restituisce il nome dell'oggetto business
        /// </summary>
        protected override string MetaDataBizName
        {
            get { return Informations.BizName; }
        }

        #endregion Proprietà dell'oggetto biz

        #region Informations

        public static class Informations
        {
            /// <summary>
            /// MetaDataBizName returns this constant, so changing the string changes how the biz is
            /// identified.
            /// </summary>
            public const string BizName = "ExportPDFDocumentoLopMGBiz";
        }

        #endregion Informations
    }
}
