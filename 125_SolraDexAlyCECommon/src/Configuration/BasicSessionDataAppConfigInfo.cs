/*
 * Captures, for the current session, the signed-in user's account and the numeric id of the
 * company they opened, reading both from ServerSession.Current when the server calls Init. The
 * company id starts at -1 and changes only when the session's company code parses as an Int32.
 * SkipApplicationSessionDataCreation reports whether a non-negative id was obtained.
 */
using SolraDex.AlyCE.Extension;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.Shared.Diagnostics;
using System;
using System.Configuration;


namespace SolraDex.AlyCE.Common.Configuration
{
    /// <summary>
    /// Configurazione di app delle informazioni di AlyCE per l'autenticazione.
    /// </summary>
    public class BasicSessionDataAppConfigInfo : AppConfigInfo
    {
        #region AlyCE session Inizialization State

        /// <summary>
        /// Identifier returned by ConfigInfoId, which other classes use to look this entry up in
        /// the session's application configuration.
        /// </summary>
        public const string ConfigInfoIdKey = "BasicSessionDataAppConfigInfo";

        public BasicSessionDataAppConfigInfo()
        {
            // -1 stands for "no company" until Init parses a code.
            IdAziendaCorrente = -1;
        }

        public override string ConfigInfoId
        {
            get { return ConfigInfoIdKey; }
        }

        /// <summary>
        /// Viene invocato dal server durante la configurazione delle informazioni relative all'autenticazione.
        /// </summary>
        public override void Init()
        {
            if (Logger.IsTraceEnabled())
                Logger.Trace("BasicSessionDataAppConfigInfo initialization started");

            var session = ServerSession.Current;
            UserAccount = session.UserAccount;

            // AZIENDA CORRENTE
            var cod = session.UserConfiguration.CompanyCode;
            if (!string.IsNullOrEmpty(cod))
            {
                int codice;
                // For example "12" yields 12, while "ABC" leaves -1 and logs a warning. A null or
                // empty code also leaves -1 and is logged at debug level.
                if (Int32.TryParse(cod, out codice))
                    IdAziendaCorrente = codice;
                else if (Logger.IsWarnEnabled())
                    Logger.Warn("Session.UserConfiguration.CompanyCode '{0}' not convertible to Int32", cod);
            }
            else if (Logger.IsDebugEnabled())
                Logger.Debug("Session.UserConfiguration.CompanyCode 'NullOrEmpty'");

            if (Logger.IsTraceEnabled())
                Logger.Trace("BasicSessionDataAppConfigInfo initialization terminated");
        }


        #endregion

        #region AlyCE specific Properties

        /// <summary>
        /// Contiene le informazioni dell'utente loggato.
        /// </summary>
        public IUserAccount UserAccount { get; private set; }

        /// <summary>
        /// Azienda aperta dall'utente
        /// </summary>
        public int IdAziendaCorrente { get; private set; }

        #endregion

        internal bool SkipApplicationSessionDataCreation
        {
            // True when no company id was set, and also when the code parsed to a negative number
            // such as "-3".
            get { return IdAziendaCorrente < 0; }
        }
    }
}
