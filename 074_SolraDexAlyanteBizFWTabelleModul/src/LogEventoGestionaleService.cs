/*
 * Turns pending rows of the FW8I_MONLOGATT log into notifications, either one message per log row
 * in real time or one summary per activation built from many rows. Both entry points first check
 * the session for errors and fix an upper log id for the batch. They then build each log's
 * argument dictionary and test the activation's user, group and argument conditions. Matching logs
 * have their templates expanded and go out as SMTP mail or typed messages, with extra data rows
 * linking each sent message to its event. Processed rows are then flagged: one at a time in real
 * time, with one bulk UPDATE for summaries.
 */
#region Using directives
using System;
using System.Collections.Generic;
using System.Linq;
using System.Data;
using System.Data.Common;
using System.Data.SqlClient;
using System.Collections;
using System.Text;
using System.Globalization;
using System.Transactions;

using SolraDex.Alyante.CO_TabelleModulo;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared.Contracts.Services;
using SolraDex.AlyCE.Shared.Counters;
using SolraDex.AlyCE.Shared.Diagnostics;
using SolraDex.AlyCE.Shared.Logging;
using SolraDex.AlyCE.Shared.Sql;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.DomainModel.DataAccess.Manager;

using SolraDex.Alyante.FW_TabelleModulo;
#endregion

namespace SolraDex.Alyante.Biz.FW_TabelleModulo
{
    /// <summary>
    /// Keeps no per-run state in fields. Every run reads logs, activations and messages through the
    /// current FrameworkServices.Session and holds its working collections in locals, so the only
    /// instance state is the cached biz objects. A session must exist before either run starts.
    /// </summary>
    public class LogEventoGestionaleService : ILogEventoGestionaleService, IServiceActivation, ILogEventoGestionaleServiceContract
    {
        #region Constants
        /// <summary>
        /// IndAzione value that sends a message down the SMTP branch; every other value is cast to
        /// MessageType and sent through MessaggioFWBiz. Summary grouping keys also begin with the
        /// IndAzione value.
        /// </summary>
        internal const byte IdAzioneEmail = 98;
        /// <summary>
        /// Appended only to the subject of summary messages: an Oggetto of "Ordine" goes out as
        /// "Ordine (riep.)". Real-time messages keep the plain Oggetto.
        /// </summary>
        internal const string MsgRiep = " (riep.)";
        #endregion

        #region Non-public members
        /// <summary>
        /// Shared static logger. Log calls in this class are wrapped in an Is*Enabled check, so the
        /// message is only formatted when that level is on.
        /// </summary>
        private static readonly ILogManager Logger = FrameworkServices.Logger;

        /// <summary>
        /// One factory per instance. It builds the biz objects below on demand, and also the mail
        /// and condition services, which are created per use and disposed in using blocks.
        /// </summary>
        private readonly BizFactory _factory;

        /// <summary>
        /// Caches for the properties below. Null means the biz object has not been created yet;
        /// once created, the same instance is reused for every later call on this service.
        /// </summary>
        private IMessaggioEventoGestionaleFWBiz _messaggioEventoGestionaleFWBiz;
        private IAssociazioneGruppoUtenteFWBiz _associazioneGruppoUtenteFWBiz;
        private IArgomentoBaseEventoGestionaleFWBiz _argomentoEventoGestionaleFWBiz;
        private IAttivazioneEventoWFOFWBiz _eventoGestionaleWfoFWBiz;
        private IEventoGestionaleFWBiz _eventoGestionaleFWBiz;
        private IDestinatarioParametricoFWBiz _destinatarioParametricoFWBi;
        private ILogEventoGestionaleFWBiz _logEventoGestionaleFWBiz;
        private IAttivazioneEventoGestionaleFWBiz _AttivazioneEventoGestionaleFWBiz;
        private IMessaggioAttivazioneEventoGestionaleFWBiz _messaggioAttivazioneEventoGestionaleFWBiz;
        private IAzioneEventoGestionaleFWBiz _azioneEventoGestionaleFWBiz;
        private IMessaggioFWBiz _messaggioFWBiz;
        private IUtenteFWBiz _utenteFWBiz;
        #endregion

        /// <summary>
        /// Creates only the factory. No database work and no biz creation happen until a property
        /// is first read.
        /// </summary>
        public LogEventoGestionaleService()
        {
            _factory = new BizFactory();
        }

        #region Non-public properties
        /// <summary>
        /// Every biz property follows the same pattern: on the first read it creates the object
        /// through _factory, stores it in the backing field, and returns the cached object on later
        /// reads.
        /// </summary>
        private IMessaggioEventoGestionaleFWBiz MessaggioEventoGestionaleFWBiz
        {
            get
            {
                if (_messaggioEventoGestionaleFWBiz == null)
                    _messaggioEventoGestionaleFWBiz = _factory.CreateBiz<IMessaggioEventoGestionaleFWBiz>();

                return _messaggioEventoGestionaleFWBiz;
            }
        }

        private IAssociazioneGruppoUtenteFWBiz AssociazioneGruppoUtenteFWBiz
        {
            get
            {
                if (_associazioneGruppoUtenteFWBiz == null)
                    _associazioneGruppoUtenteFWBiz = _factory.CreateBiz<IAssociazioneGruppoUtenteFWBiz>();

                return _associazioneGruppoUtenteFWBiz;
            }
        }

        /// <summary>
        /// Supplies an event's argument definitions, which ValorizzaArgomenti searches sorted by
        /// Order.
        /// </summary>
        private IArgomentoBaseEventoGestionaleFWBiz ArgomentoEventoGestionaleFWBiz
        {
            get
            {
                if (_argomentoEventoGestionaleFWBiz == null)
                    _argomentoEventoGestionaleFWBiz = _factory.CreateBiz<IArgomentoBaseEventoGestionaleFWBiz>();

                return _argomentoEventoGestionaleFWBiz;
            }
        }

        /// <summary>
        /// Read only by IsWfoActivation. Any matching row marks the activation as WFO, and its logs
        /// are left out of both runs.
        /// </summary>
        private IAttivazioneEventoWFOFWBiz EventoGestionaleWfoFWBiz
        {
            get
            {
                if (_eventoGestionaleWfoFWBiz == null)
                    _eventoGestionaleWfoFWBiz = _factory.CreateBiz<IAttivazioneEventoWFOFWBiz>();

                return _eventoGestionaleWfoFWBiz;
            }
        }

        /// <summary>
        /// Used in ValoreCondizioneBase to search ArgomentoEventoGestionaleFWSet for the datatype
        /// of each condition argument.
        /// </summary>
        private IEventoGestionaleFWBiz EventoGestionaleFWBiz
        {
            get
            {
                if (_eventoGestionaleFWBiz == null)
                    _eventoGestionaleFWBiz = _factory.CreateBiz<IEventoGestionaleFWBiz>();

                return _eventoGestionaleFWBiz;
            }
        }

        /// <summary>
        /// Reads parametric recipient definitions whose ElaborateQuery returns rows with the EMAIL,
        /// IDUTENTE and DESCRIZIONE columns that both send paths consume.
        /// </summary>
        private IDestinatarioParametricoFWBiz DestinatarioParametricoFWBi
        {
            get
            {
                if (_destinatarioParametricoFWBi == null)
                    _destinatarioParametricoFWBi = _factory.CreateBiz<IDestinatarioParametricoFWBiz>();

                return _destinatarioParametricoFWBi;
            }
        }

        /// <summary>
        /// Reads and publishes FW8I log rows. Publish reports failure by returning false; callers
        /// then read the reasons from the session message bag and clear it.
        /// </summary>
        private ILogEventoGestionaleFWBiz LogEventoGestionaleFWBiz
        {
            get
            {
                if (_logEventoGestionaleFWBiz == null)
                    _logEventoGestionaleFWBiz = _factory.CreateBiz<ILogEventoGestionaleFWBiz>();

                return _logEventoGestionaleFWBiz;
            }
        }

        /// <summary>
        /// Used in ValoreCondizioneBase to search CondizioneAttivazioneEventoGestionaleFWSet for an
        /// activation's condition rows.
        /// </summary>
        private IAttivazioneEventoGestionaleFWBiz AttivazioneEventoGestionaleFWBiz
        {
            get
            {
                if (_AttivazioneEventoGestionaleFWBiz == null)
                    _AttivazioneEventoGestionaleFWBiz = _factory.CreateBiz<IAttivazioneEventoGestionaleFWBiz>();

                return _AttivazioneEventoGestionaleFWBiz;
            }
        }

        private IMessaggioAttivazioneEventoGestionaleFWBiz MessaggioAttivazioneEventoGestionaleFWBiz
        {
            get
            {
                if (_messaggioAttivazioneEventoGestionaleFWBiz == null)
                    _messaggioAttivazioneEventoGestionaleFWBiz = _factory.CreateBiz<IMessaggioAttivazioneEventoGestionaleFWBiz>();

                return _messaggioAttivazioneEventoGestionaleFWBiz;
            }
        }

        private IAzioneEventoGestionaleFWBiz AzioneEventoGestionaleFWBiz
        {
            get
            {
                if (_azioneEventoGestionaleFWBiz == null)
                    _azioneEventoGestionaleFWBiz = _factory.CreateBiz<IAzioneEventoGestionaleFWBiz>();

                return _azioneEventoGestionaleFWBiz;
            }
        }

        /// <summary>
        /// Callers treat a null result or a non-empty error text from SendMessage as failure. It
        /// serves every non-mail notification and the user echo in ElaborateEventLogUser.
        /// </summary>
        private IMessaggioFWBiz MessaggioFWBiz
        {
            get
            {
                if (_messaggioFWBiz == null)
                    _messaggioFWBiz = _factory.CreateBiz<IMessaggioFWBiz>();

                return _messaggioFWBiz;
            }
        }

        private IUtenteFWBiz UtenteFWBiz
        {
            get
            {
                if (_utenteFWBiz == null)
                    _utenteFWBiz = _factory.CreateBiz<IUtenteFWBiz>();

                return _utenteFWBiz;
            }
        }
        #endregion

        #region ILogEventoGestionaleService Members
        /// <summary>
        /// Summary run. It counts pending rows, then loads rows with FlgElabriep = 0 and appends
        /// each log's transcoded text to a buffer keyed by activation and recipient template. When
        /// a log is its activation's highest pending id, the buffer is sent once per message group.
        /// Returns -1 when the session holds errors or the count query fails, 0 when nothing is
        /// pending, and otherwise the count read before processing. Send failures are reported
        /// through elaborationError, not through the return value.
        /// </summary>
        public long ElaboraLogRiepilogativo(out string elaborationError)
        {
            // Starts empty and gathers one line per failed send, each ending in a newline, for the
            // caller and for the single error log entry at the end.
            elaborationError = string.Empty;

            // Stops before any query when the session is missing or already holds business errors.
            if (this.SessionContainErrors())
                return -1;

            // Becomes the FlgErrRiep value written by the final bulk update on every row it marks.
            bool errInElab = false;
            // Recipient descriptions quoted in notification errors. It is declared once for the
            // run, so later error texts also list recipients gathered for earlier groups.
            string strDitte = string.Empty;

            int logsCount;
            int maxIdToProcess;
            // Count and highest id come from one snapshot query. maxIdToProcess then bounds both
            // the in-memory filter and the final UPDATE, so rows inserted during the run stay
            // pending for the next one.
            if (!this.TryRetrieveRowNumbers(out logsCount, out maxIdToProcess))
                return -1;

            // Zero pending rows returns 0 before any search. With nothing pending, MAX is NULL and
            // both outputs stay 0.
            if (logsCount == 0)
                return 0;

            // Paging is turned off so every unsummarised row comes back. The validity check, the
            // id bound and the WFO exclusion are applied in memory afterwards.
            var request = new SimpleSearchRequestInfo("LogEventoGestionaleFWSet");
            request.EnablePaging = false;
            request.AddSearch("FlgElabriep", 0);

            var logs = LogEventoGestionaleFWBiz.Search(request)
                .Cast<LogEventoGestionaleFW>()
                .Where(x =>
                {
                    // Rows whose IndValida is non-zero were rejected earlier and are never
                    // summarised. The same rule appears in the SQL of TryRetrieveRowNumbers and
                    // MarkLogAsElaborated.
                    if (x.IndValida == null || x.IndValida.Value == 0)
                    {
                        // Ids above the snapshot maximum are left for a later run. Each remaining
                        // row costs one IsWfoActivation query.
                        if (x.Id <= maxIdToProcess)
                        {
                            // Non prendo mai log aggregati di attivazioni di tipo WFO
                            return !IsWfoActivation(x.AttregFw8h);
                        }
                    }

                    return false;
                });

            // Summary text per activation and recipient template, and params per activation,
            // gathered over the logs until the last log of the activation is sent
            var summaryTexts = new Dictionary<string, string>();
            // Keyed by activation id. It collects each log's Params plus group and user tags for
            // that activation, so the final send can attach one extra data row per collected
            // entry.
            var summaryFilters = new Dictionary<int, List<string>>();

            foreach (var eventLog in logs)
            {
                // Recupero l'ID più alto del log riepilogativo ancora da elaborare per l'attivazione
                int maxIdInAggregateLog = this.GetHighestSummaryLogId(eventLog.AttregFw8h);
                // Zero means the activation has no pending row joined to an aggregated message, so
                // this log has nothing to summarise. It is still flagged by the final UPDATE
                // because its id is within the bound.
                if (maxIdInAggregateLog <= 0)
                    continue;

                string userCode, groupCode;
                // A log with no user, or whose user has no preferred group, is skipped. The group
                // and user codes feed both the <<GRP_COD>>/<<USR_COD>> placeholders and the extra
                // data tags built below.
                if (eventLog.IdFw07 == null || !TryInitializeGroupCodeUsernameFromUserId(eventLog.IdFw07.Value, out groupCode, out userCode))
                {
                    // If this warn log appears it means there's an error in data integrity!
                    if (Logger.IsWarnEnabled())
                        Logger.Warn("ElaboraLogRiepilogativo skipped for EventoGestionaleFW with '{0}': expected NOT NULL IdFw07", eventLog.Id);

                    continue;
                }

                // carico l'ereditarietà multipla
                eventLog.LoadExternalRelations(eventLog.CurrentEntityDescriptor.ExternalRelations);

                // Relies on the external relations loaded just above. A missing activation throws
                // and aborts the whole run before MarkLogAsElaborated, so every row stays pending.
                var activation = eventLog.AttivazioneEventoGestionale;

                if (activation == null)
                {
                    string error = string.Format("Expected NOT NULL 'AttivazioneEventoGestionale' for event log with '{0}'", eventLog.Id);
                    throw new InvalidOperationException(error);
                }

                // A null company selects system-event transcoding below. A value selects the
                // gestionale path, which also expands company, customer, supplier and article
                // placeholders.
                decimal? dittaCg18 = activation.DittaCg18;

                // recupero dei messaggi delle attività riepilogative ordinati per tipo azione
                request = new SimpleSearchRequestInfo("MessaggioAttivazioneEventoGestionaleFWSet", "IndAzione");
                // These rows, sorted by IndAzione, drive the message loop whatever their
                // FlgAttivo. A second query limited to active rows supplies the actual recipients.
                request.EnablePaging = false;
                request.AddSearch("IdragrFw8h", SearchComparer.Equal, eventLog.AttregFw8h);
                request.AddSearch("FlgAggr", SearchComparer.Equal, 1);

                var emailAggregateMsgs = MessaggioAttivazioneEventoGestionaleFWBiz.Search(request)
                    .Cast<MessaggioAttivazioneEventoGestionaleFW>()
                    .Where(x => !IsWfoActivation(x.IdragrFw8h));

                // recupero dei messaggi attivi delle attività riepilogative
                request = new SimpleSearchRequestInfo("MessaggioAttivazioneEventoGestionaleFWSet");
                request.EnablePaging = false;
                request.AddSearch("IdragrFw8h", SearchComparer.Equal, eventLog.AttregFw8h);
                request.AddSearch("FlgAggr", SearchComparer.Equal, 1);
                request.AddSearch("FlgAttivo", SearchComparer.Equal, 1);

                // Same activation and FlgAggr filter plus FlgAttivo = 1. Inactive rows still
                // define message groups in the loop but add no recipients.
                var sommryMsgs = MessaggioAttivazioneEventoGestionaleFWBiz.Search(request)
                    .Cast<MessaggioAttivazioneEventoGestionaleFW>();

                List<string> listFilter;
                // One filter list is shared by all logs of the same activation, so it keeps
                // growing until that activation's final log sends.
                if (!summaryFilters.TryGetValue(eventLog.AttregFw8h, out listFilter))
                {
                    listFilter = new List<string>();
                    summaryFilters.Add(eventLog.AttregFw8h, listFilter);
                }

                // Text of this log for each recipient template, and recipient groups already sent
                var logTexts = new Dictionary<string, string>();
                // Texts are staged per log and merged into summaryTexts only after all of this
                // log's messages. That way two message rows with the same recipient template in
                // one log do not stack each other's text. sentGroups is rebuilt per log and
                // ignores case, matching the string comparisons used for tuttiMessaggi.
                var sentGroups = new HashSet<string>(StringComparer.InvariantCultureIgnoreCase);

                // scorro ogni messaggio delle attività riepilogative
                foreach (var message in emailAggregateMsgs)
                {
                    // per ogni messaggio, lo elaboro e lo invio ad ogni utente elencato

                    DateTime eventDate = DateTime.Now;

                    // valorizzo gli argomenti e li inserisco in una lista per poterla passare a tutti i metodi per le varie operazioni di trascodifica
                    IDictionary<string, object> argsValueList = this.ValorizzaArgomenti(eventLog);

                    // valuto l'eventuale condizione di inoltro del messaggio
                    bool flagVerificaCond = this.CondizioneValida(eventLog, argsValueList);

                    // On a failed condition the log is marked summarised and invalid, then
                    // published at once. Because IndValida is now 1, CondizioneValida returns
                    // false immediately for this log's remaining messages, which only repeat this
                    // publish.
                    if (!flagVerificaCond)
                    {
                        // se la condizione non è soddisfatta riporto a 1 il flag di elaborazione del log per riepilogo
                        eventLog.FlgElabriep = 1;
                        eventLog.Dataelabriep = DateTime.Now;
                        eventLog.IndValida = 1;
                        // A failed publish does not stop the run. The bag's errors are logged and
                        // cleared so they are not left in the bag that SessionContainErrors
                        // inspects.
                        bool ok = LogEventoGestionaleFWBiz.Publish(eventLog);
                        if (!ok)
                        {
                            var loginSession = FrameworkServices.Session;
                            var biz_Errors = loginSession.MessageBag.TakeErrors();
                            string errors = string.Format("{0}", biz_Errors.Any() ? string.Join(" - ", biz_Errors.ToList()) : "Nothing");
                            if (Logger.IsErrorEnabled())
                                Logger.Error("Publish failed event log with ID '{0}'. Biz errors: {1}", eventLog.Id, errors);

                            loginSession.MessageBag.ClearMessages(true);
                        }
                    }
                    else
                    {
                        // Inoltro mail al destinatario
                        string destinatario = message.Msgdest;

                        // Read before transcoding. Params is combined with the group and user tags
                        // to form this log's extra data entry.
                        string oldFilter = eventLog.Params;

                        string newFilter = string.Empty;
                        // newFilter starts empty and receives the transcoded text of this
                        // message's Msgdest template.
                        if (dittaCg18 == null)
                        {
                            // Trascodifico l'evento come evento di sistema
                            newFilter += this.TrascodificaMsgSystem(eventLog, destinatario, groupCode, userCode, eventDate, argsValueList);
                        }
                        else
                        {
                            // Trascodifico l'evento come evento gestionale
                            newFilter += this.TrascodificaMsgGestionale(eventLog, destinatario, dittaCg18.Value, groupCode, userCode, eventDate, argsValueList);
                        }

                        // Earlier logs of the same activation come first in the summary text
                        string textKey = string.Format("{0}|{1}", eventLog.AttregFw8h, destinatario);
                        // Example: logs 10 and 12 of activation 5 with template T produce texts A
                        // and B. When log 12 runs, key "5|T" already holds A, so newFilter becomes
                        // A followed by B.
                        string previousText;
                        if (summaryTexts.TryGetValue(textKey, out previousText))
                            newFilter = previousText + newFilter;
                        // Uses indexer assignment, not Add, so a second message with the same key
                        // in this log overwrites instead of throwing.
                        logTexts[textKey] = newFilter;

                        // Example: Params "<ARG01=5/>" with group ADM and user U1 gives
                        // "<ARG01=5/><GRP_COD=ADM/><USR_COD=U1/>", the same tag syntax that
                        // GetParameterValueFromParams parses.
                        string additionalData = string.Format("{0}<{1}={2}/><{3}={4}/>", oldFilter, "GRP_COD", groupCode, "USR_COD", userCode);

                        // Added once per message row whose condition passed, so an activation with
                        // two aggregated message rows contributes two entries per log.
                        listFilter.Add(additionalData);

                        // solo se ultimo if dentro al foreach, ossia trascodificato l'ultimo evento del riepilogo
                        if (eventLog.Id == maxIdInAggregateLog)
                        {
                            // Reached only when this log is the activation's highest pending id.
                            // The key joins action, priority, recipient template, subject and
                            // header, for example "98|1|T|Ordine|H". A key already seen in this
                            // log is skipped, so each group sends once with recipients from every
                            // matching active row.
                            string groupKey = string.Format("{0}|{1}|{2}|{3}|{4}", message.IndAzione, message.IndPrior, message.Msgdest, message.Oggetto, message.Intestaz);
                            if (!sentGroups.Add(groupKey))
                                continue;

                            // The header is placed before the accumulated text, followed by a
                            // blank line. It is added only in the final send, never in the text
                            // stored per log.
                            string intestaz = message.Intestaz;
                            // inserisco l'intestazione
                            if (!string.IsNullOrEmpty(intestaz))
                                newFilter = string.Format("{0}{1}{2}{3}", intestaz, Environment.NewLine, Environment.NewLine, newFilter);

                            var contextIndAzione = message.IndAzione;

                            // Picks the active rows of the same group. Each row adds recipients
                            // either through a parametric query or directly from its own email or
                            // user and group codes.
                            var tuttiMessaggi = sommryMsgs.Where(x =>
                                x.IndAzione == contextIndAzione
                                && x.IndPrior == message.IndPrior
                                && string.Equals(x.Msgdest, message.Msgdest, StringComparison.InvariantCultureIgnoreCase)
                                && string.Equals(x.Oggetto, message.Oggetto, StringComparison.InvariantCultureIgnoreCase)
                                && string.Equals(x.Intestaz, message.Intestaz, StringComparison.InvariantCultureIgnoreCase));

                            // l'oggetto del messaggio riepilogativo
                            string obj = string.Format("{0}{1}", message.Oggetto, MsgRiep);
                            // priorità del messaggio
                            bool isPrior = message.IndPrior == 1;

                            // Mail path: builds one MailParams holding every recipient of the
                            // group and sends it once. Any other IndAzione value takes the
                            // notification path below.
                            if (contextIndAzione == IdAzioneEmail)
                            {
                                // messaggio di tipo 'Email'
                                var mailParams = new MailParams { SilentMode = true };

                                foreach (MessaggioAttivazioneEventoGestionaleFW msg in tuttiMessaggi)
                                {
                                    string email = msg.Email;
                                    int? idParam = msg.IdparamFw8v;
                                    // A non-zero IdparamFw8v means recipients come from the
                                    // parametric query; zero or null means the row's own Email is
                                    // used.
                                    bool sonoGliUltimiDueCampi = idParam != null && idParam.Value != 0;
                                    if (sonoGliUltimiDueCampi)
                                    {
                                        var key = new DestinatarioParametricoFW.DestinatarioParametricoFWKey() { Id = idParam.Value };
                                        // A dangling IdparamFw8v throws and aborts the run, so no
                                        // rows get flagged.
                                        DestinatarioParametricoFW actionParam = DestinatarioParametricoFWBi.Read(key);
                                        if (actionParam == null)
                                        {
                                            string error = string.Format("Expected NOT NULL DestinatarioParametricoFW for id '{0}'", idParam.Value);
                                            throw new InvalidOperationException(error);
                                        }

                                        // The query receives the row's Args and the log's argument
                                        // dictionary. Each returned row can yield one recipient.
                                        IList<IDictionary<string, string>> resultRows = actionParam.ElaborateQuery(msg.Args, argsValueList);
                                        foreach (IDictionary<string, string> resultRow in resultRows)
                                        {
                                            string destEmail = null;
                                            // A row lacking EMAIL, or with an empty value, adds no
                                            // recipient. A missing DESCRIZIONE only leaves the
                                            // description null.
                                            if (!resultRow.ContainsKey("EMAIL"))
                                            {
                                                if (Logger.IsWarnEnabled())
                                                    Logger.Warn("Key EMAIL not found in query result of DestinatarioParametricoFW with ID '{0}'", actionParam.Id);
                                            }
                                            else
                                            {
                                                destEmail = resultRow["EMAIL"];
                                            }

                                            if (!string.IsNullOrEmpty(destEmail))
                                            {
                                                string fullName = null;
                                                if (!resultRow.ContainsKey("DESCRIZIONE"))
                                                {
                                                    if (Logger.IsWarnEnabled())
                                                        Logger.Warn("Key DESCRIZIONE not found in query result of DestinatarioParametricoFW with ID '{0}'", actionParam.Id);
                                                }
                                                else
                                                {
                                                    fullName = resultRow["DESCRIZIONE"];
                                                }

                                                mailParams.Recipients.Add(new Recipient { MailAddress = destEmail, Description = fullName });
                                            }
                                        }
                                    }
                                    else
                                    {
                                        // Se la query non è valorizzata lo aggiungo direttamente all'elenco degli indirizzi
                                        if (!string.IsNullOrEmpty(email))
                                            mailParams.Recipients.Add(new Recipient { MailAddress = email, Description = string.Format("{0}({1})", msg.Utente, msg.Gruppo) });
                                    }
                                }

                                // Creo la struttura dei parametri
                                mailParams.Ditta = message.DittaCg18.HasValue ? message.DittaCg18.Value : 0;
                                // The subject carries the summary suffix and the body is the
                                // header plus all accumulated texts. The company was set to 0 when
                                // the message row has none.
                                mailParams.Subject = obj;
                                mailParams.Body = newFilter;
                                mailParams.IsPrior = isPrior;

                                // invio la mail
                                using (IMailService mailService = _factory.CreateService<IMailService>())
                                {
                                    // The service is initialised for each send and disposed when
                                    // the using block ends.
                                    mailService.Initialize();
                                    string errDescrizione = null;
                                    string errNumero = null;
                                    // A false result marks the run as failed and appends a line
                                    // with the error number and description to elaborationError.
                                    errInElab = !mailService.InviaMailSMTP(mailParams, out errNumero, out errDescrizione);
                                    if (errInElab)
                                    {
                                        elaborationError += string.Format("Si è verificato un errore nell'invio della mail dell'evento '{0}'", obj);
                                        elaborationError += string.Format(" registrato per l'azienda '{0}'", message.DittaCg18);
                                        elaborationError += string.Format(" - Errore N° '{0}' - Descrizione '{1}'{2}", errNumero, errDescrizione, Environment.NewLine);
                                    }
                                }
                            }
                            else
                            {
                                // messaggio NON di tipo 'Email'
                                // Creo la struttura dei parametri
                                var msgParams = new MessageParam();

                                // recupero il valore di ricerca per ogni azione di messaggio, i destinatari della notifica
                                foreach (MessaggioAttivazioneEventoGestionaleFW msg in tuttiMessaggi)
                                {
                                    // recupero le informazione per il destinatario
                                    int? idParam = msg.IdparamFw8v;
                                    // Same query-or-direct rule as the mail path, but here
                                    // recipients are user entities instead of addresses.
                                    bool mustElaborateQuery = idParam != null && idParam.Value != 0;
                                    if (mustElaborateQuery)
                                    {
                                        // Se ho un idParam vuol dire che bisogna eseguire la query
                                        // Leggo le informazioni del destinatario dei messaggi
                                        var key = new DestinatarioParametricoFW.DestinatarioParametricoFWKey() { Id = idParam.Value };
                                        DestinatarioParametricoFW actionParam = DestinatarioParametricoFWBi.Read(key);
                                        if (actionParam == null)
                                        {
                                            string error = string.Format("Expected NOT NULL DestinatarioParametricoFW for id '{0}'", idParam.Value);
                                            throw new InvalidOperationException(error);
                                        }

                                        // eseguo la query che restituisca l'elenco degli utenti ai quali inviare il messaggio
                                        IList<IDictionary<string, string>> resultRows = actionParam.ElaborateQuery(msg.Args, argsValueList);

                                        foreach (IDictionary<string, string> resultRow in resultRows)
                                        {
                                            int userId = 0;
                                            // A missing or non-numeric IDUTENTE leaves userId at
                                            // 0. The Read below must then find user 0, or the run
                                            // throws.
                                            if (!resultRow.ContainsKey("IDUTENTE"))
                                            {
                                                if (Logger.IsWarnEnabled())
                                                    Logger.Warn("Key IDUTENTE not found in query result of DestinatarioParametricoFW with ID '{0}'", actionParam.Id);
                                            }
                                            else
                                            {
                                                int.TryParse(resultRow["IDUTENTE"], out userId);
                                            }

                                            var user = this.UtenteFWBiz.Read(new UtenteFW.UtenteFWKey { Id = userId });
                                            if (user == null)
                                            {
                                                string error = string.Format("Expected NOT NULL UtenteFW with id '{0}'", userId);
                                                throw new InvalidOperationException(error);
                                            }

                                            // The resolved user entity becomes a recipient; the
                                            // description below is used only for error text.
                                            msgParams.Recipients.Add(user);

                                            string fullName = null;
                                            if (!resultRow.ContainsKey("DESCRIZIONE"))
                                            {
                                                if (Logger.IsWarnEnabled())
                                                    Logger.Warn("Key DESCRIZIONE not found in query result of DestinatarioParametricoFW with ID '{0}'", actionParam.Id);
                                            }
                                            else
                                            {
                                                fullName = resultRow["DESCRIZIONE"];
                                            }

                                            // Text only: strDitte feeds the error message if the
                                            // send fails.
                                            strDitte += string.Format("  - {0}{1}", fullName, Environment.NewLine);
                                        }
                                    }
                                    else
                                    {
                                        // Se la query non è valorizzata mando un messaggio direttamente all'utente o gruppo di utenti
                                        string userCo = msg.Utente;
                                        string groupCo = msg.Gruppo;

                                        // Direct rows name a user code and a group code; an
                                        // unknown pair throws and aborts the run.
                                        var utente = this.UtenteFWBiz.ReadByUserCodeAndGroupCode(userCo, groupCo);
                                        if (utente == null)
                                        {
                                            string error = string.Format("Expected NOT NULL UtenteFW with user code '{0}' and group code '{1}'", userCo, groupCo);
                                            throw new InvalidOperationException(error);
                                        }

                                        // carico della lista degli utenti ai quali inviare il messaggio
                                        msgParams.Recipients.Add(utente);

                                        strDitte += string.Format(" - {0} ({1}){2}", msg.Descrutente, msg.Descrgruppo, Environment.NewLine);
                                    }
                                }

                                // compilazione dei parametri di invio messaggio
                                // tipo messaggio
                                MessageType messageType = (MessageType)contextIndAzione;
                                // The IndAzione value itself is cast to MessageType. A C# enum
                                // cast does not check that the value is defined.
                                msgParams.MessageType = messageType;

                                string sysMsgSubject = obj;
                                string sysMsgBody = newFilter;
                                bool sysIsPrior = isPrior;
                                msgParams.Subject = sysMsgSubject;
                                msgParams.Body = sysMsgBody;
                                msgParams.IsPrior = sysIsPrior;

                                // Invio il messaggio
                                string errore;
                                // Failure means either a non-empty error text or a null message.
                                // In both cases the run is marked as failed and the recipient list
                                // is added to the error text.
                                var messageSent = this.MessaggioFWBiz.SendMessage(msgParams, out errore);
                                if (!string.IsNullOrEmpty(errore) || messageSent == null)
                                {
                                    errInElab = true;
                                    elaborationError += string.Format("Si è verificato l'errore '{0}'", errore);
                                    elaborationError += string.Format(" nell'invio della notifica dell'evento '{0}'", obj);
                                    elaborationError += string.Format(" registrato per l'azienda '{0}'", dittaCg18);
                                    elaborationError += string.Format(" avente per destinatario '{0}'{1}", strDitte, Environment.NewLine);
                                }
                                else
                                {
                                    long messageSentId = messageSent.Id;
                                    // On success, one extra data row per collected filter entry is
                                    // stored against the sent message, with Prog counting from 1.
                                    // Three entries give Prog 1, 2 and 3, all with IndRiep 2.
                                    for (int i = 0; i < listFilter.Count; i++)
                                    {
                                        short idAttmonFw8e = activation.IdattmonFw8e;

                                        bool added = this.InsAdditionalDataMsg(messageSent, i + 1, idAttmonFw8e, dittaCg18, listFilter[i], false);
                                        // A failed insert is logged with the bag's errors and the
                                        // bag is cleared. The message itself has already been
                                        // sent.
                                        if (!added)
                                        {
                                            var loginSession = FrameworkServices.Session;
                                            var biz_Errors = loginSession.MessageBag.TakeErrors();
                                            string errors = string.Format("{0}", biz_Errors.Any() ? string.Join(" - ", biz_Errors.ToList()) : "Nothing");
                                            if (Logger.IsErrorEnabled())
                                                Logger.Error("Error publish 'MessaggioEventoGestionaleFW' for message with id '{0}' and activation id '{1}' - Biz errors: {2}",
                                                    messageSentId, idAttmonFw8e, errors);

                                            loginSession.MessageBag.ClearMessages(true);
                                        }
                                    }
                                }
                            }
                        }
                    }
                }

                // Merging after the message loop lets the next log of the same activation put this
                // log's texts before its own.
                foreach (var kvp in logTexts)
                    summaryTexts[kvp.Key] = kvp.Value;
            }

            // The errors were already returned to the caller; this call also records them in one
            // log entry.
            if (!string.IsNullOrEmpty(elaborationError))
            {
                if (Logger.IsErrorEnabled())
                    Logger.Error(elaborationError);
            }

            // Flags every valid unsummarised row up to the snapshot id, including rows skipped or
            // filtered out above, with one shared error flag.
            this.MarkLogAsElaborated(maxIdToProcess, errInElab);

            // This is the count taken before the run, not the number of messages sent.
            return logsCount;
        }

        private bool SessionContainErrors()
        {
            var loginSession = FrameworkServices.Session;
            if (loginSession == null)
            {
                if (Logger.IsErrorEnabled())
                    Logger.Error("Expected NOT NULL Session");

                return true;
            }

            var sessionErrors = loginSession.MessageBag.TakeErrors();
            if (!sessionErrors.Any())
                return false;

            string errors = string.Join(" - ", sessionErrors.ToList());

            if (Logger.IsErrorEnabled())
                Logger.Error("Elaboration stopped because there are business errors ({0}) in session!", errors);

            return true;
        }

        private bool TryInitializeGroupCodeUsernameFromUserId(int idFw07, out string groupCode, out string username)
        {
            groupCode = null;
            username = null;
            AssociazioneGruppoUtenteFW associationGroup = this.GetAssociationGroupFromUserId(idFw07);
            if (associationGroup == null)
                return false;

            groupCode = associationGroup.GruppoFW.Codice;
            username = associationGroup.UtenteFW.Username;

            return true;
        }
        #endregion

        /// <summary>
        /// Real-time run. It bounds the batch with GetLastRealTimeLogId, then handles each valid,
        /// non-WFO log with FlgElaborata = 0. For each one it evaluates the conditions, sends the
        /// immediate messages, and publishes the row with FlgElaborata = 1 and FlgErrelab set from
        /// that row's outcome. Returns -1 on session errors or when nothing is pending, otherwise
        /// the count of the filtered log sequence. Send errors accumulate in elaborationError.
        /// </summary>
        public long ElaboraLogTempoReale(out string elaborationError)
        {
            elaborationError = string.Empty;

            if (this.SessionContainErrors())
                return -1;

            int lastRealTimeLogId = this.GetLastRealTimeLogId();
            // 0 is returned both when nothing is pending and when MAX is NULL. It is reported here
            // as -1, unlike the summary run, which returns 0.
            if (lastRealTimeLogId == 0)
                return -1;

            bool errInElab = false;

            var searchRequest = new SimpleSearchRequestInfo("LogEventoGestionaleFWSet");
            searchRequest.EnablePaging = false;
            // Filters on FlgElaborata, the real-time flag, independently of FlgElabriep. The same
            // row can therefore be processed by both runs.
            searchRequest.AddSearch("FlgElaborata", 0);

            var logs = LogEventoGestionaleFWBiz.Search(searchRequest)
                .Cast<LogEventoGestionaleFW>()
                .Where(x =>
                {
                    if (x.IndValida == null || x.IndValida.Value == 0)
                    {
                        // Same validity and WFO rules as the summary run, with the bound taken
                        // from the real-time query.
                        if (x.Id <= lastRealTimeLogId)
                        {
                            // Non prendo mai log di attivazioni di tipo WFO
                            return !IsWfoActivation(x.AttregFw8h);
                        }
                    }

                    return false;
                });

            foreach (LogEventoGestionaleFW eventLog in logs)
            {
                // Reset for each log so FlgErrelab reflects only this row.
                errInElab = false;

                // carico l'ereditarietà multipla
                eventLog.LoadExternalRelations(eventLog.CurrentEntityDescriptor.ExternalRelations);

                // A row without an activation is not published, so it keeps FlgElaborata = 0 and
                // is picked up again in the next run.
                if (eventLog.AttivazioneEventoGestionale == null)
                {
                    if (Logger.IsDebugEnabled())
                        Logger.Debug("Expected NOT NULL AttivazioneEventoGestionaleFW with id '{0}' for LogEventoGestionaleFW with id '{1}'. RealTime elaboration skipped!", eventLog.AttregFw8h, eventLog.Id);

                    continue;
                }

                // One timestamp per log, used both for <<DATE_ELAB>>/<<TIME_ELAB>> and for
                // Dataelab.
                DateTime eventDate = DateTime.Now;

                // valorizzo gli argomenti e li inserisco in una lista per poterla passare a tutti i metodi per le varie operazioni di trascodifica
                IDictionary<string, object> argsValueList = this.ValorizzaArgomenti(eventLog);

                // valuto l'eventuale condizione di inoltro del messaggio
                bool flagVerificaCond = this.CondizioneValida(eventLog, argsValueList);

                // On a passing condition the configured actions run, then the row's messages are
                // sent. A failure in either sets the row's error flag but does not stop it being
                // flagged as processed.
                if (flagVerificaCond)
                {
                    if (!ElaboraAzioni(logs))
                        errInElab = true;

                    // Manda una mail al destinatario del messaggio e memorizza il messaggio stesso per l'utente
                    string singleAndAggregatedElaborationErrors = string.Empty;
                    if (!ElaboraUnaRigaLogTempoReale(eventLog, eventDate, argsValueList, out singleAndAggregatedElaborationErrors))
                        errInElab = true;

                    // Each row's errors are appended, so the caller receives all of them.
                    if (!string.IsNullOrEmpty(singleAndAggregatedElaborationErrors))
                    {
                        elaborationError = elaborationError + singleAndAggregatedElaborationErrors;
                    }
                }
                else
                {
                    //Se non è valida la condizione imposto il flag di validità del record a 1, così da non processarlo più
                    eventLog.IndValida = 0x01;
                }

                // Imposta il dataElab ed il flgElab del log tempo reale
                eventLog.Dataelab = eventDate;
                // The row is flagged as processed whether or not the condition passed, so the
                // real-time run does not resend it.
                eventLog.FlgElaborata = 1;
                eventLog.FlgErrelab = errInElab ? (byte)1 : (byte)0;
                // A failed publish leaves the row pending in the database. The errors are logged
                // and the bag cleared so later iterations keep going.
                bool ok = LogEventoGestionaleFWBiz.Publish(eventLog);
                if (!ok)
                {
                    var loginSession = FrameworkServices.Session;
                    var biz_Errors = loginSession.MessageBag.TakeErrors();
                    string errors = string.Format("{0}", biz_Errors.Any() ? string.Join(" - ", biz_Errors.ToList()) : "Nothing");
                    if (Logger.IsErrorEnabled())
                        Logger.Error("Publish failed for LogEventoGestionaleFW with ID '{0}' - Biz errors: {1}", eventLog.Id, errors);

                    loginSession.MessageBag.ClearMessages(true);
                }
            }

            // Final actions run once after the loop, over the same filtered sequence.
            this.ElaborazioniFinali(logs);

            return logs.Count();
        }

        /// <summary>
        /// Loads enabled actions and combines their results with &amp;=. One false makes the whole
        /// call false, yet every action still runs.
        /// </summary>
        private bool ElaboraAzioni(IEnumerable<LogEventoGestionaleFW> eventLog)
        {
            if (eventLog == null)
                throw new ArgumentNullException("eventLog");

            var searchRequest = new SimpleSearchRequestInfo("AzioneEventoGestionaleFWSet");
            searchRequest.EnablePaging = false;
            searchRequest.AddSearch("FlgEnabled", SearchComparer.Equal, 1);

            var azioniEvento = this.AzioneEventoGestionaleFWBiz.Search(searchRequest)
                .Cast<AzioneEventoGestionaleFW>()
                .ToList();

            bool ok = true;
            foreach (var azioneEvento in azioniEvento)
                ok &= this.ElaboraSingolaAzione(eventLog, azioneEvento.Clsazione);

            return ok;
        }

        /// <summary>
        /// Same combining as ElaboraAzioni, over the actions that have a final class set.
        /// </summary>
        private bool ElaborazioniFinali(IEnumerable<LogEventoGestionaleFW> eventsLog)
        {
            if (eventsLog == null)
                throw new ArgumentNullException("eventsLog");

            var searchRequest = new SimpleSearchRequestInfo("AzioneEventoGestionaleFWSet");
            searchRequest.EnablePaging = false;
            searchRequest.AddSearch("Clsazionefinale", SearchComparer.NotNull, null);

            var azioniFinaliEvento = this.AzioneEventoGestionaleFWBiz.Search(searchRequest)
                .Cast<AzioneEventoGestionaleFW>()
                .ToList();

            bool ok = true;
            foreach (var azioneFinaleEvento in azioniFinaliEvento)
            {
                ok &= this.ElaboraSingolaAzione(eventsLog, azioneFinaleEvento.Clsazionefinale);
            }

            return ok;
        }

        private bool ElaboraSingolaAzione(IEnumerable<LogEventoGestionaleFW> eventLog, string actionClass)
        {
            if (eventLog == null)
                throw new ArgumentNullException("eventLog");

            if (string.IsNullOrEmpty(actionClass))
                throw new ArgumentNullException("actionClass");

            return true;
        }

        /// <summary>
        /// Sends one log's non-aggregated messages. It resolves the log's user and preferred group,
        /// loads rows with FlgAggr = 0, and for each distinct message transcodes the template and
        /// sends mail or a notification to the active rows of that group. Afterwards it may echo
        /// the event to the log's user through ElaborateEventLogUser. Returns false if the user
        /// lookup fails or any send fails; error texts go to oneRowElaborationError.
        /// </summary>
        private bool ElaboraUnaRigaLogTempoReale(LogEventoGestionaleFW eventLog, DateTime dateElab, IDictionary<string, object> paramValues, out string oneRowElaborationError)
        {
            if (eventLog == null)
                throw new ArgumentNullException("eventLog");

            if (paramValues == null)
                throw new ArgumentNullException("paramValues");

            oneRowElaborationError = string.Empty;

            #region Ricerca gruppo e utente dell'attività
            string group, user;
            // Unlike the summary run, a missing user or preferred group makes this row fail, so it
            // is published with FlgErrelab = 1.
            if (eventLog.IdFw07 == null || !TryInitializeGroupCodeUsernameFromUserId(eventLog.IdFw07.Value, out group, out user))
            {
                // If this warn log appears it means there's an error in data integrity!
                if (Logger.IsWarnEnabled())
                    Logger.Warn("ElaboraUnaRigaLogTempoReale skipped for EventoGestionaleFW with '{0}': expected NOT NULL IdFw07", eventLog.Id);

                return false;
            }
            #endregion

            var activation = eventLog.AttivazioneEventoGestionale;
            if (activation == null)
            {
                string error = string.Format("Expected NOT NULL 'AttivazioneEventoGestionale' for event log with '{0}'", eventLog.Id);
                throw new InvalidOperationException(error);
            }

            // A null company selects system transcoding for every message of this log; a value
            // selects the gestionale path.
            decimal? dittaCg18 = activation.DittaCg18;

            SimpleSearchRequestInfo searchRequest = new SimpleSearchRequestInfo("MessaggioAttivazioneEventoGestionaleFWSet");
            searchRequest.EnablePaging = false;
            searchRequest.AddSearch("IdragrFw8h", SearchComparer.Equal, eventLog.AttregFw8h);
            searchRequest.AddSearch("FlgAggr", SearchComparer.Equal, 0);

            // Distinct with RealTimeMessagesEqualityComparer collapses rows that comparer treats
            // as equal, so each of those message rows is handled once.
            IEnumerable<MessaggioAttivazioneEventoGestionaleFW> sommryMsgs = this
                .MessaggioAttivazioneEventoGestionaleFWBiz.Search(searchRequest)
                .Cast<MessaggioAttivazioneEventoGestionaleFW>()
                .Distinct(new RealTimeMessagesEqualityComparer());

            bool elaborationError = false;

            // scorro ogni messaggio delle attività realtime
            foreach (var message in sommryMsgs)
            {
                // Reset for every message group, unlike the summary run, so an error text lists
                // only that group's recipients.
                string strDitte = string.Empty;

                // recupero dei messaggi attivi non aggregati
                searchRequest = new SimpleSearchRequestInfo("MessaggioAttivazioneEventoGestionaleFWSet");
                // Re-queried for every message; only active rows supply recipients.
                searchRequest.EnablePaging = false;
                searchRequest.AddSearch("IdragrFw8h", SearchComparer.Equal, eventLog.AttregFw8h);
                searchRequest.AddSearch("FlgAggr", SearchComparer.Equal, 0);
                searchRequest.AddSearch("FlgAttivo", SearchComparer.Equal, 1);

                var sommryMsgs1 = MessaggioAttivazioneEventoGestionaleFWBiz.Search(searchRequest)
                    .Cast<MessaggioAttivazioneEventoGestionaleFW>();

                // per ogni messaggio, lo elaboro e lo invio ad ogni utente elencato

                // trascodifico il messaggio per tradurre i parametri con i dati reali
                string destinatario = message.Msgdest;

                string filter;
                // Unlike the summary run, each message carries only this log's text; nothing is
                // accumulated across logs.
                if (dittaCg18 == null)
                {
                    // Trascodifico l'evento come evento di sistema
                    filter = this.TrascodificaMsgSystem(eventLog, destinatario, group, user, dateElab, paramValues);
                }
                else
                {
                    // Trascodifico l'evento come evento gestionale
                    filter = this.TrascodificaMsgGestionale(eventLog, destinatario, dittaCg18.Value, group, user, dateElab, paramValues);
                }

                // inserisco l'intestazione
                if (!string.IsNullOrEmpty(message.Intestaz))
                    filter = string.Format("{0}{1}{2}{3}", message.Intestaz, Environment.NewLine, Environment.NewLine, filter);

                var contextIndAzione = message.IndAzione;

                // This grouping does not compare Oggetto, which the summary grouping does.
                var tuttiMessaggi = sommryMsgs1.Where(x =>
                    x.IndAzione == contextIndAzione
                    && x.IndPrior == message.IndPrior
                    && string.Equals(x.Msgdest, message.Msgdest, StringComparison.InvariantCultureIgnoreCase)
                    && string.Equals(x.Intestaz, message.Intestaz, StringComparison.InvariantCultureIgnoreCase));

                if (contextIndAzione == IdAzioneEmail)
                {
                    // messaggio di tipo 'Email'
                    var mailParams = new MailParams { SilentMode = true };

                    foreach (MessaggioAttivazioneEventoGestionaleFW msg in tuttiMessaggi)
                    {
                        string email = msg.Email;
                        int? idParam = msg.IdparamFw8v;
                        bool flagQuery = idParam != null && idParam.Value != 0;
                        if (flagQuery)
                        {
                            // Se ho un idParam vuol dire che bisogna eseguire la query
                            // Leggo le informazioni del destinatario dei messaggi
                            var searchQueryKey = new DestinatarioParametricoFW.DestinatarioParametricoFWKey() { Id = idParam.Value };
                            DestinatarioParametricoFW actionParam = DestinatarioParametricoFWBi.Read(searchQueryKey);
                            if (actionParam == null)
                            {
                                string error = string.Format("Expected NOT NULL DestinatarioParametricoFW for id '{0}'", idParam.Value);
                                throw new InvalidOperationException(error);
                            }

                            // eseguo la query che restituisca l'elenco degli utenti ai quali inviare il messaggio
                            IList<IDictionary<string, string>> resultRows = actionParam.ElaborateQuery(msg.Args, paramValues);

                            foreach (IDictionary<string, string> resultRow in resultRows)
                            {
                                string destEmail = null;
                                if (!resultRow.ContainsKey("EMAIL"))
                                {
                                    if (Logger.IsWarnEnabled())
                                        Logger.Warn("Key EMAIL not found in query result of DestinatarioParametricoFW with ID '{0}'", actionParam.Id);
                                }
                                else
                                {
                                    destEmail = resultRow["EMAIL"];
                                }

                                if (!string.IsNullOrEmpty(destEmail))
                                {
                                    string fullName = null;
                                    if (!resultRow.ContainsKey("DESCRIZIONE"))
                                    {
                                        if (Logger.IsWarnEnabled())
                                            Logger.Warn("Key DESCRIZIONE not found in query result of DestinatarioParametricoFW with ID '{0}'", actionParam.Id);
                                    }
                                    else
                                    {
                                        fullName = resultRow["DESCRIZIONE"];
                                    }

                                    mailParams.Recipients.Add(new Recipient { MailAddress = destEmail, Description = fullName });
                                }
                            }
                        }
                        else
                        {
                            // Se la query non è valorizzata lo aggiungo direttamente all'elenco degli indirizzi
                            if (!string.IsNullOrEmpty(email))
                                mailParams.Recipients.Add(new Recipient { MailAddress = email, Description = string.Format("{0}({1})", msg.Utente, msg.Gruppo) });
                        }
                    }

                    // Creo la struttura dei parametri
                    mailParams.Ditta = message.DittaCg18.HasValue ? message.DittaCg18.Value : 0;
                    mailParams.Subject = message.Oggetto;
                    mailParams.Body = filter;
                    mailParams.IsPrior = message.IndPrior == 1;

                    // invio la mail
                    using (IMailService mailService = _factory.CreateService<IMailService>())
                    {
                        mailService.Initialize();
                        string errDescrizione = null;
                        string errNumero = null;

                        // An empty recipient list is reported as an error without calling the mail
                        // service at all.
                        if (!mailParams.Recipients.Any())
                        {
                            elaborationError = true;
                            oneRowElaborationError += string.Format("Si è verificato un errore nell'invio mail '{0}'", mailParams.Subject);
                            oneRowElaborationError += string.Format(" registrato per l'azienda '{0}'", dittaCg18);
                            oneRowElaborationError += string.Format(" - Errore: 'Nessun Destinatario' - {0}({1}){2}", message.Utente, message.Gruppo, Environment.NewLine);
                        }
                        else if (!mailService.InviaMailSMTP(mailParams, out errNumero, out errDescrizione))
                        {
                            elaborationError = true;
                            oneRowElaborationError += string.Format("Si è verificato un errore nell'invio mail '{0}'", mailParams.Subject);
                            oneRowElaborationError += string.Format(" registrato per l'azienda '{0}'", dittaCg18);
                            oneRowElaborationError += string.Format(" - Errore N° '{0}' - Descrizione '{1}'{2}", errNumero, errDescrizione, Environment.NewLine);
                        }
                    }
                }
                else
                {
                    // messaggio NON di tipo 'Email'
                    // Creo la struttura dei parametri
                    var msgParams = new MessageParam();

                    // recupero il valore di ricerca per ogni azione di messaggio, i destinatari della notifica
                    foreach (MessaggioAttivazioneEventoGestionaleFW msg in tuttiMessaggi)
                    {
                        // recupero le informazione per il destinatario
                        int? idParam = msg.IdparamFw8v;
                        bool flagQuery = idParam != null && idParam.Value != 0;
                        if (flagQuery)
                        {
                            // Se ho un idParam vuol dire che bisogna eseguire la query
                            // Leggo le informazioni del destinatario dei messaggi
                            var searchQueryKey = new DestinatarioParametricoFW.DestinatarioParametricoFWKey() { Id = idParam.Value };
                            DestinatarioParametricoFW actionParam = DestinatarioParametricoFWBi.Read(searchQueryKey);
                            if (actionParam == null)
                            {
                                string error = string.Format("Expected NOT NULL DestinatarioParametricoFW for id '{0}'", idParam.Value);
                                throw new InvalidOperationException(error);
                            }

                            // eseguo la query che restituisca l'elenco degli utenti ai quali inviare il messaggio
                            IList<IDictionary<string, string>> resultRows = actionParam.ElaborateQuery(msg.Args, paramValues);

                            foreach (IDictionary<string, string> resultRow in resultRows)
                            {
                                int userId = 0;
                                if (!resultRow.ContainsKey("IDUTENTE"))
                                {
                                    if (Logger.IsWarnEnabled())
                                        Logger.Warn("Key IDUTENTE not found in query result of DestinatarioParametricoFW with ID '{0}'", actionParam.Id);
                                }
                                else
                                {
                                    int.TryParse(resultRow["IDUTENTE"], out userId);
                                }

                                var userFound = this.UtenteFWBiz.Read(new UtenteFW.UtenteFWKey() { Id = userId });
                                if (userFound == null)
                                {
                                    string error = string.Format("Expected NOT NULL UtenteFW with id '{0}'", userId);
                                    throw new InvalidOperationException(error);
                                }

                                msgParams.Recipients.Add(userFound);

                                string fullName = null;
                                if (!resultRow.ContainsKey("DESCRIZIONE"))
                                {
                                    if (Logger.IsWarnEnabled())
                                        Logger.Warn("Key DESCRIZIONE not found in query result of DestinatarioParametricoFW with ID '{0}'", actionParam.Id);
                                }
                                else
                                {
                                    fullName = resultRow["DESCRIZIONE"];
                                }

                                strDitte += string.Format("  - {0}{1}", fullName, Environment.NewLine);
                            }
                        }
                        else
                        {
                            // Se la query non è valorizzata mando un messaggio direttamente all'utente o gruppo di utenti
                            string userCo = msg.Utente;
                            string groupCo = msg.Gruppo;
                            var utente = this.UtenteFWBiz.ReadByUserCodeAndGroupCode(userCo, groupCo);
                            if (utente == null)
                            {
                                string error = string.Format("Expected NOT NULL UtenteFW with user code '{0}' and group code '{1}'", userCo, groupCo);
                                throw new InvalidOperationException(error);
                            }

                            // carico della lista degli utenti ai quali inviare il messaggio
                            msgParams.Recipients.Add(utente);

                            // compilo le attività da inviare nella mail (solo per la tracciatura)
                            strDitte += string.Format(" - {0}({1}){2}", msg.Descrutente, msg.Descrgruppo, Environment.NewLine);
                        }
                    }

                    string messageObject = message.Oggetto;
                    bool messageIsPrior = message.IndPrior == 1;

                    // compilazione dei parametri di invio messaggio
                    // tipo messaggio
                    MessageType messageType = (MessageType)contextIndAzione;
                    msgParams.MessageType = messageType;
                    msgParams.Subject = messageObject;
                    msgParams.Body = filter;
                    msgParams.IsPrior = messageIsPrior;
                    // Only action 2 with a non-empty DATA_SCAD in Params gets an expiry date. The
                    // value is parsed with the current culture; a value that cannot be parsed is
                    // logged and left unset.
                    if (IsMessageWithExpiryDate(contextIndAzione, eventLog.Params))
                    {
                        string dateValue = GetParameterValueFromParams(eventLog.Params, "DATA_SCAD");
                        DateTime dateTimeValue;
                        if (DateTime.TryParse(dateValue, out dateTimeValue))
                            msgParams.ExpiryDate = dateTimeValue;
                        else if (Logger.IsWarnEnabled())
                            Logger.Warn("Failed to parse message ExpiryDate '{0}'", dateValue);
                    }

                    // invio del messaggio
                    string error1 = null;
                    MessaggioFW messageSent = this.MessaggioFWBiz.SendMessage(msgParams, out error1);
                    if (!string.IsNullOrEmpty(error1) || messageSent == null)
                    {
                        elaborationError = true;
                        oneRowElaborationError += string.Format("Si è verificato l'errore: '{0}'", error1);
                        oneRowElaborationError += string.Format(" nell'invio della notifica dell'evento '{0}'", messageObject);
                        oneRowElaborationError += string.Format(" registrato per l'azienda '{0}'", dittaCg18);
                        oneRowElaborationError += string.Format(" avente per destinatario '{0}'{1}", strDitte, Environment.NewLine);
                    }
                    else
                    {
                        long messageSentId = messageSent.Id;
                        short idAttmonFw8e = activation.IdattmonFw8e;

                        // Same tag format as the summary entries, but here a single extra data row
                        // with Prog 1 and IndRiep 1.
                        string parameters = string.Format("{0}<{1}={2}/><{3}={4}/>", eventLog.Params, "GRP_COD", group, "USR_COD", user);
                        bool added = this.InsAdditionalDataMsg(messageSent, 1, idAttmonFw8e, dittaCg18, parameters, true);
                        if (!added)
                        {
                            var loginSession = FrameworkServices.Session;
                            var biz_Errors = loginSession.MessageBag.TakeErrors();
                            string errors = string.Format("{0}", biz_Errors.Any() ? string.Join(" - ", biz_Errors.ToList()) : "Nothing");
                            if (Logger.IsErrorEnabled())
                                Logger.Error("Error publish 'MessaggioEventoGestionaleFW' for message with id '{0}' and activation id '{1}' - Biz errors: {2}",
                                    messageSentId, idAttmonFw8e, errors);

                            loginSession.MessageBag.ClearMessages(true);
                        }
                    }
                }
            }

            if (!string.IsNullOrEmpty(oneRowElaborationError))
            {
                if (Logger.IsErrorEnabled())
                    Logger.Error(oneRowElaborationError);
            }

            // Runs after all message groups, even when some of them failed; its own failure also
            // fails the row.
            elaborationError |= !this.ElaborateEventLogUser(eventLog, dittaCg18, group, user, dateElab, paramValues);

            return !elaborationError;
        }

        /// <summary>
        /// Sends a generic notification built from the event's own message when the activation has
        /// FlgMsgusr = 1; otherwise it returns true without sending.
        /// </summary>
        private bool ElaborateEventLogUser(LogEventoGestionaleFW eventLog, decimal? dittaCg18, string groupCode, string userCode, DateTime dateElab, IDictionary<string, object> paramValues)
        {
            if (eventLog == null)
                throw new ArgumentNullException("eventLog");

            if (paramValues == null)
                throw new ArgumentNullException("paramValues");

            AttivazioneEventoGestionaleFW activation = eventLog.AttivazioneEventoGestionale;

            string filter = null;

            if (activation.FlgMsgusr != 1)
                return true;

            EventoGestionaleFW eventoGestionale = activation.EventoGestionale;

            string templateMessage = null;
            // Msgpers replaces the event's default Messaggio when non-empty. An empty resulting
            // template makes the transcoders throw.
            string messaggioPers = !string.IsNullOrEmpty(activation.Msgpers) ? activation.Msgpers : eventoGestionale.Messaggio;
            // FlgAdmin = 1 selects system transcoding; any other value selects gestionale
            // transcoding, with company 0 when the activation has none.
            if (eventoGestionale.FlgAdmin == 1)
                // Evento di sistema
                templateMessage = TrascodificaMsgSystem(eventLog, messaggioPers, groupCode, userCode, dateElab, paramValues);
            else
                // Evento gestionale
                templateMessage = TrascodificaMsgGestionale(eventLog, messaggioPers, dittaCg18.HasValue ? dittaCg18.Value : 0, groupCode, userCode, dateElab, paramValues);

            // The subject gets an "I: " prefix, so "Ordine" becomes "I: Ordine".
            var msgParams = new MessageParam
            {
                MessageType = MessageType.Generic,
                Subject = string.Format("I: {0}", eventoGestionale.Oggetto),
                Body = templateMessage,
            };

            // The out argument receives the error text. Success needs an empty text and a non-null
            // message.
            var messageSent = this.MessaggioFWBiz.SendMessage(msgParams, out filter);

            bool success = string.IsNullOrEmpty(filter) && messageSent != null;
            if (!success && Logger.IsWarnEnabled())
                Logger.Warn("Error in 'SendMessage' of ElavorateEventLogUser with LogEventoGestionaleFW with id '{0}'", eventLog.Id);

            return success;
        }

        /// <summary>
        /// True only for action 2 when Params holds a non-empty DATA_SCAD.
        /// A null Params gives false.
        /// </summary>
        private bool IsMessageWithExpiryDate(byte indAzione, string @params)
        {
            if (indAzione != 2 || @params == null)
                return false;

            string dateValue = GetParameterValueFromParams(@params, "DATA_SCAD");
            return !string.IsNullOrEmpty(dateValue);
        }

        /// <summary>
        /// Returns the user's preferred association (FlgPref = 1) with its group and user relations
        /// loaded, or null when there is none.
        /// </summary>
        private AssociazioneGruppoUtenteFW GetAssociationGroupFromUserId(int idUtente)
        {
            var searchRequest = new SimpleSearchRequestInfo("AssociazioneGruppoUtenteFWSet");
            searchRequest.AddSearch("IdFw07", SearchComparer.Equal, idUtente);

            var utentGruppo = this.AssociazioneGruppoUtenteFWBiz.Search(searchRequest)
                .Cast<AssociazioneGruppoUtenteFW>()
                .FirstOrDefault(x => x.FlgPref == 1);

            if (utentGruppo != null)
                utentGruppo.LoadExternalRelations(utentGruppo.CurrentEntityDescriptor.ExternalRelations);

            return utentGruppo;
        }

        /// <summary>
        /// Any association of the user and group counts here; FlgPref is not checked.
        /// </summary>
        private AssociazioneGruppoUtenteFW GetAssociationGroupFromUserAndGroupId(int idUtente, int idGruppo)
        {
            var searchRequest = new SimpleSearchRequestInfo("AssociazioneGruppoUtenteFWSet");
            searchRequest.AddSearch("IdFw07", SearchComparer.Equal, idUtente);
            searchRequest.AddSearch("IdFw06", SearchComparer.Equal, idGruppo);

            var utentGruppo = this.AssociazioneGruppoUtenteFWBiz.Search(searchRequest)
                .Cast<AssociazioneGruppoUtenteFW>()
                .FirstOrDefault();

            return utentGruppo;
        }

        /// <summary>
        /// Builds one extra data row for a sent message from the company, the Params-style filter
        /// text, Prog and IndRiep (1 for real time, 2 for summary). The row is linked to the event
        /// through its Idattmon key, published, and the publish result is returned.
        /// </summary>
        private bool InsAdditionalDataMsg(MessaggioFW messageSent, int prog, short idAttmonFw8e, decimal? dittaCg18, string @params, bool isLogTempoReale)
        {
            if (messageSent == null)
                throw new ArgumentNullException("messageSent");

            var additionalData = new MessaggioEventoGestionaleFW
            {
                Messaggio = messageSent,
                Prog = prog,
                DittaCg18 = dittaCg18,
                Params = @params,
                IndRiep = isLogTempoReale ? (byte)1 : (byte)2
            };

            var eventKey = new EventoGestionaleFW.EventoGestionaleFWKey
            {
                Idattmon = idAttmonFw8e
            };

            additionalData.SetExternal_EventoGestionale_FromKey(eventKey);

            return this.MessaggioEventoGestionaleFWBiz.Publish(additionalData);
        }

        /// <summary>
        /// Reads the count and highest id of valid, unsummarised rows in one NOLOCK query. Any
        /// exception is logged and reported as false, with both outputs left at 0.
        /// </summary>
        private bool TryRetrieveRowNumbers(out int rowNumbers, out int highestId)
        {
            rowNumbers = 0;
            highestId = 0;

            try
            {
                var loginSession = FrameworkServices.Session;
                using (IWrappedConnectionProvider wrappedConnectionProvider = loginSession.ConnectionProvider.Wrap())
                {
                    DbConnection dbConnection = wrappedConnectionProvider.Connection;

                    using (IDbCommand dbCommand = dbConnection.CreateCommand())
                    {
                        dbCommand.CommandText =
    @"SELECT 
    COUNT(FW8I_ID) AS NUMRIGHE, 
    MAX(FW8I_ID) AS LASTID 
FROM FW8I_MONLOGATT WITH (NOLOCK)
WHERE FW8I_FLGELABRIEP = 0 AND ISNULL(FW8I_INDVALIDA, 0) = 0";

                        IDataReader reader = dbCommand.ExecuteReader();

                        // An aggregate without GROUP BY returns one row even when nothing matches,
                        // so reaching false here means the read itself produced no row.
                        if (!reader.Read())
                            return false;

                        int logRowsIndex = reader.GetOrdinal("NUMRIGHE");
                        if (!reader.IsDBNull(logRowsIndex))
                            rowNumbers = reader.GetInt32(logRowsIndex);

                        int lastIdIndex = reader.GetOrdinal("LASTID");
                        // MAX is NULL on an empty match, which leaves highestId at 0.
                        if (!reader.IsDBNull(lastIdIndex))
                            highestId = reader.GetInt32(lastIdIndex);
                    }
                }

                return true;
            }
            catch (Exception ex)
            {
                if (Logger.IsWarnEnabled())
                    Logger.Error("Error retrieve rowNumbers: {0}", ex);

                return false;
            }
        }

        /// <summary>
        /// Marks every valid row with FW8I_FLGELABRIEP = 0 and an id up to maxIdToProcess as
        /// summarised. All of them get the database time from TMS_GETDATE and the same error flag.
        /// Exceptions are not caught here and reach the caller.
        /// </summary>
        private void MarkLogAsElaborated(int maxIdToProcess, bool errInElab)
        {
            var loginSession = FrameworkServices.Session;
            using (IWrappedConnectionProvider wrappedConnProvider = loginSession.ConnectionProvider.Wrap())
            {
                DbConnection dbConnection = wrappedConnProvider.Connection;

                using (IDbCommand dbCommand = dbConnection.CreateCommand())
                {
                    dbCommand.CommandText =
        @"UPDATE FW8I_MONLOGATT 
SET FW8I_FLGELABRIEP = 1, 
FW8I_DATAELABRIEP = [dbo].[TMS_GETDATE](), FW8I_FLGERRRIEP = @FlgErrRiep 
WHERE FW8I_ID <= @MaxIdToProcess AND ISNULL(FW8I_INDVALIDA, 0) = 0 AND FW8I_FLGELABRIEP = 0";

                    IDbDataParameter recordErrorParam = dbCommand.CreateParameter();
                    recordErrorParam.ParameterName = "FlgErrRiep";
                    recordErrorParam.Value = errInElab ? 1 : 0;
                    dbCommand.Parameters.Add(recordErrorParam);

                    IDbDataParameter maxIdParam = dbCommand.CreateParameter();
                    maxIdParam.ParameterName = "MaxIdToProcess";
                    maxIdParam.Value = maxIdToProcess;
                    dbCommand.Parameters.Add(maxIdParam);

                    dbCommand.ExecuteNonQuery();
                }
            }
        }

        #region Trascodifica
        /// <summary>
        /// Expands system placeholders in message for one log. Fixed placeholders are replaced
        /// first. Then, only when Params is non-empty, SYS_*, IDVOCETS, DATA_SCAD and ARG01 to
        /// ARG20 are read from Params, and finally every key of paramValues. A newline is appended
        /// to the result.
        /// </summary>
        internal string TrascodificaMsgSystem(LogEventoGestionaleFW eventLog, string message, string groupCode, string userCode, DateTime dateElab, IDictionary<string, object> paramValues)
        {
            if (eventLog == null)
                throw new ArgumentNullException("eventLog");

            // An empty template throws, so a message row with empty Msgdest aborts its run.
            if (string.IsNullOrEmpty(message))
                throw new ArgumentNullException("message");

            if (paramValues == null)
                throw new ArgumentNullException("paramValues");

            DateTime dataIns = eventLog.Datains;
            string @params = eventLog.Params;

            // Dates and times use the current culture's short patterns, so the output depends on
            // the thread culture.
            CultureInfo currCultInfo = CultureInfo.CurrentCulture;
            string formatoData = currCultInfo.DateTimeFormat.ShortDatePattern;
            string formatoOra = currCultInfo.DateTimeFormat.ShortTimePattern;

            var activation = eventLog.AttivazioneEventoGestionale;
            if (activation == null)
            {
                string error = string.Format("Expected not null AttivazioneEventoGestionale for event log with ID '{0}'", eventLog.Id);
                throw new InvalidOperationException(error);
            }

            // Loads the activation's relations so EventoGestionale is available.
            activation.LoadExternalRelations(activation.CurrentEntityDescriptor.ExternalRelations);

            var @event = activation.EventoGestionale;
            if (@event == null)
            {
                string error = string.Format("Expected not null EventoGestionale for activation with ID '{0}'", activation.Id);
                throw new InvalidOperationException(error);
            }

            // String.Replace with a null value removes the placeholder, so a missing group or user
            // code leaves an empty spot. Because these replacements run first, a paramValues entry
            // with the same name never reaches the text.
            message = message
                .Replace("<<DATE_INS>>", dataIns.ToString(formatoData))
                .Replace("<<TIME_INS>>", dataIns.ToString(formatoOra))
                .Replace("<<DATE_ELAB>>", dateElab.ToString(formatoData))
                .Replace("<<TIME_ELAB>>", dateElab.ToString(formatoOra))
                .Replace("<<GRP_COD>>", groupCode)
                .Replace("<<USR_COD>>", userCode)
                .Replace("<<APP_VER>>", eventLog.Versione)
                .InternalReplace("<<APP_NAME>>", () => GetAppNameFromId(eventLog.IndApp))
                .InternalReplace("<<APP_DES>>", () => GetAppDescriptionFromid(eventLog.IndApp))
                .Replace("<<PC_NAME>>", eventLog.Nomepc)
                .Replace("<<IP_ADDRESS>>", eventLog.Ip)
                .InternalReplace("<<SERVER>>", () => this.GetServerName())
                .InternalReplace("<<DATABASE>>", () => this.GetCurrentDatabase())
                .InternalReplace("<<PRIVAC_COD>>", () => Convert.ToString(this.TrascoficaCodiceEventoPerPrivacy(@event.Idattmon)))
                .Replace("<<WIN_USER>>", eventLog.Winuser)
                .Replace("<<WIN_DOMAIN>>", eventLog.Windomain)
                .InternalReplace("<<IS_ADMIN>>", () => this.GetAdminValue(eventLog.Isadmin))
                .Replace("<<EVENT_DES>>", @event.Descr);

            // An empty Params returns here, so neither the Params-based placeholders nor those
            // from paramValues are replaced.
            if (string.IsNullOrEmpty(@params))
                return message;

            message = message
                .InternalReplace("<<SYS_GRP>>", () => this.GetParameterValueFromParams(@params, "SYS_GRP"))
                .InternalReplace("<<SYS_USR>>", () => this.GetParameterValueFromParams(@params, "SYS_USR"))
                .InternalReplace("<<IDVOCETS>>", () => this.GetParameterValueFromParams(@params, "IDVOCETS"))
                .InternalReplace("<<DATA_SCAD>>", () => this.GetParameterValueFromParams(@params, "DATA_SCAD"));

            // Builds placeholders ARG01 to ARG20: i = 7 pads to "07", giving <<ARG07>>, which is
            // filled from the <ARG07=.../> tag. A missing tag yields null, which removes the
            // placeholder.
            for (int i = 1; i <= 20; i++)
            {
                string argProg = Convert.ToString(i).PadLeft(2, '0');
                string phValue = string.Format("ARG{0}", argProg);
                var argParam = string.Format("<<{0}>>", phValue);
                message = message.InternalReplace(argParam, () => this.GetParameterValueFromParams(@params, phValue));
            }

            // Values go through Convert.ToString. Every key of the dictionary is tried, including
            // computed arguments with Order above 0.
            foreach (var kvp in paramValues)
            {
                string phKey = string.Format("<<{0}>>", kvp.Key);
                message = message.Replace(phKey, Convert.ToString(kvp.Value));
            }

            return string.Format("{0}{1}", message, Environment.NewLine);
        }

        /// <summary>
        /// Expands company, customer, supplier and article placeholders, then passes the result to
        /// TrascodificaMsgSystem. It appends two more newlines, so a gestionale text ends with
        /// three line breaks against one for a system text.
        /// </summary>
        internal string TrascodificaMsgGestionale(
            LogEventoGestionaleFW eventLog,
            string message,
            decimal dittaCg18,
            string group,
            string user,
            DateTime eventDate,
            IDictionary<string, object> paramValues)
        {
            if (eventLog == null)
                throw new ArgumentNullException("eventLog");

            if (string.IsNullOrEmpty(message))
                throw new ArgumentNullException("message");

            if (paramValues == null)
                throw new ArgumentNullException("paramValues");

            // <<AZ_COD>> receives the decimal company code through Convert.ToString in the current
            // culture.
            string result = message.Replace("<<AZ_COD>>", Convert.ToString(dittaCg18))
                .InternalReplace("<<AZ_DES>>", () => this.GetDescrizioneAzienda(dittaCg18));

            // Params-based placeholders are expanded only when Params is non-empty. Otherwise they
            // stay in the text, and the system pass, which also returns early in that case, leaves
            // them too.
            string params1 = eventLog.Params;
            if (!string.IsNullOrEmpty(params1))
            {
                // Each code is read once and used for both its code placeholder and its
                // description placeholder.
                string codCli = this.GetParameterValueFromParams(params1, "CLI_COD");
                string codFor = this.GetParameterValueFromParams(params1, "FOR_COD");
                string codArt = this.GetParameterValueFromParams(params1, "ART_COD");
                string codVar = this.GetParameterValueFromParams(params1, "VAR_COD");

                result = result.Replace("<<CLI_COD>>", codCli);
                result = result.InternalReplace("<<CLI_DES>>", () =>
                {
                    // Type 0 is passed for the CLI code and type 1 for the FOR code when looking
                    // up the name.
                    int tipoCf = 0;
                    return this.GetDescrizioneCliFor(dittaCg18, tipoCf, codCli);
                });
                result = result.Replace("<<FOR_COD>>", codFor);
                result = result.InternalReplace("<<FOR_DES>>", () =>
                {
                    int tipoFor = 1;
                    return this.GetDescrizioneCliFor(dittaCg18, tipoFor, codFor);
                });
                result = result.Replace("<<ART_COD>>", codArt);
                result = result.Replace("<<VAR_COD>>", codVar);
                result = result.InternalReplace("<<ARTVAR_DES>>", () => this.GetDescrizioneArtVar(dittaCg18, codArt, codVar));
                result = result.InternalReplace("<<NUMREG_COD>>", () => this.GetParameterValueFromParams(params1, "NUMREG_COD"));
                result = result.InternalReplace("<<CODICE_DOC>>", () => this.GetParameterValueFromParams(params1, "CODICE_DOC"));
                result = result.InternalReplace("<<NUM_DOC>>", () => this.GetParameterValueFromParams(params1, "NUM_DOC"));
                result = result.InternalReplace("<<SEZ_DOC>>", () => this.GetParameterValueFromParams(params1, "SEZ_DOC"));
                result = result.InternalReplace("<<DATA_DOC>>", () => this.GetParameterValueFromParams(params1, "DATA_DOC"));
                result = result.InternalReplace("<<BIS_DOC>>", () => this.GetParameterValueFromParams(params1, "BIS_DOC"));
            }

            result = this.TrascodificaMsgSystem(eventLog, result, group, user, eventDate, paramValues);
            return string.Format("{0}{1}{2}", result, Environment.NewLine, Environment.NewLine);
        }
        #endregion

        #region Condizioni e attivazioni
        /// <summary>
        /// Runs three stages in order: the activation's user and group filter, the base conditions
        /// stored per activation, and an optional extended expression evaluated by a service. A
        /// failing stage returns false without running the later ones.
        /// </summary>
        private bool CondizioneValida(LogEventoGestionaleFW eventLog, IDictionary<string, object> arguments)
        {
            if (eventLog == null)
                throw new ArgumentNullException("eventLog");

            if (arguments == null)
                throw new ArgumentNullException("arguments");

            // Short-circuits for a log already invalidated; the summary loop depends on this after
            // it marks a log on its first failed message.
            if (eventLog.IndValida == 0x01)
            {
                // Precedente chiamata per condizione base mi ha dato esito negativo: non chiamare condizioni plugin
                return false;
            }

            var activation = eventLog.AttivazioneEventoGestionale;
            if (activation == null)
            {
                string error = string.Format("Expected not null AttivazioneEventoGestionale for event log with ID '{0}'", eventLog.Id);
                throw new InvalidOperationException(error);
            }

            int? activationUserId = activation.IdFw07;
            int? activationGroupId = activation.IdFw06;
            int? eventLogUserId = eventLog.IdFw07;

            if (!ValidateUserGroupCondition(activationUserId, activationGroupId, eventLogUserId))
                return false;

            if (!ValoreCondizioneBase(activation, arguments))
                return false;

            string extendedCondition = activation.Condizione;
            if (string.IsNullOrEmpty(extendedCondition))
                // Condizione base verificata e condizione estesa non presente => Condizione verificata
                return true;

            // The extended condition is evaluated by a service created and disposed per call. An
            // error text is only logged, and the returned flag is used as it is.
            using (IAttivazioneEventoGestionaleService service = _factory.CreateService<IAttivazioneEventoGestionaleService>())
            {
                service.Initialize();
                string error = null;
                bool valid = service.EvaluateCondition(extendedCondition, arguments, out error);
                if (!string.IsNullOrEmpty(error) && Logger.IsErrorEnabled())
                    Logger.Error("Error in EvaluateCondition of AttivazioneEventoGestionaleFW with Id '{0}'. Error: {1}'", activation.Id, error);

                // Condizione estesa valutata
                return valid;
            }
        }

        /// <summary>
        /// Example: activation user 7 and group 3 with log user 7 passes only if user 7 belongs to
        /// group 3. A null log user never equals a set activation user, so it fails.
        /// </summary>
        private bool ValidateUserGroupCondition(int? activationUserId, int? activationGroupId, int? eventLogUserId)
        {
            // controllo la condizione di invio del msg sulla base dell'attiavazione evento dell'utente/gruppo di Gestione Attività
            if (activationUserId == null)
                // Se l'id dell'utente dell'attivazione è nullo l'invio deve essere effettutato senza filtri
                return true;

            // se ho impostato un utente di attivazione diverso da null verifico la corrispondenza con l'utente dell'evento
            if (activationUserId.Value != eventLogUserId)
                return false;

            if (activationGroupId == null)
                // Utente di attivazione uguale all'utente dell'evento e gruppo di attivazione evento nullo        
                return true;

            // verifico che l'utente di attivazione appartenga al gruppo di attivazione
            var activationGroup = this.GetAssociationGroupFromUserAndGroupId(activationUserId.Value, activationGroupId.Value);

            return activationGroup != null;
        }

        /// <summary>
        /// Evaluates the activation's condition rows left to right. Each row compares an argument
        /// with a constant (IndTipoconfr 0) or with another argument, using the argument's
        /// datatype. The result is combined with the running value using the previous row's
        /// IndAndor, with no precedence. No rows means true; a missing argument key throws.
        /// </summary>
        private bool ValoreCondizioneBase(AttivazioneEventoGestionaleFW activation, IDictionary<string, object> argumentsValue)
        {
            if (activation == null)
                throw new ArgumentNullException("activation");

            if (argumentsValue == null)
                throw new ArgumentNullException("argumentsValue");

            var searchRequest = new SimpleSearchRequestInfo("CondizioneAttivazioneEventoGestionaleFWSet");
            searchRequest.AddSearch("IdFw8h", SearchComparer.Equal, activation.Id);

            IEnumerable<CondizioneAttivazioneEventoGestionaleFW> condAttivazione = this.AttivazioneEventoGestionaleFWBiz.Search(searchRequest)
                .Cast<CondizioneAttivazioneEventoGestionaleFW>();

            if (!condAttivazione.Any())
                return true;

            bool result = false;
            bool finalResult = false;

            int numCond = 0;
            byte operazioneLogica = 0;
            // Example: rows A (IndAndor 1), B (2) and C (0) give ((A and B) or C), then stop; any
            // row after C is ignored.
            foreach (CondizioneAttivazioneEventoGestionaleFW condAtt in condAttivazione)
            {
                numCond++;

                // trascodifica della condizione di attivazione
                string argument = condAtt.Argomento;
                // Key lookups are case-sensitive, and ValorizzaArgomenti stores Order 0 keys
                // upper-cased.
                if (!argumentsValue.ContainsKey(argument))
                {
                    string error = string.Format("Key '{0}' not found in the dictionary of arguments", argument);
                    throw new InvalidOperationException(error);
                }

                string argValue = Convert.ToString(argumentsValue[argument]);

                string confrValue = null;
                byte confrType = condAtt.IndTipoconfr;
                if (confrType == 0)
                {
                    confrValue = condAtt.Valconfr;
                }
                else
                {
                    string argConfr = condAtt.Argconfr;
                    if (!argumentsValue.ContainsKey(argConfr))
                    {
                        string error = string.Format("Key '{0}' not found in the dictionary of arguments", argConfr);
                        throw new InvalidOperationException(error);
                    }

                    confrValue = Convert.ToString(argumentsValue[argConfr]);
                }

                // Evento
                var searchRequest2 = new SimpleSearchRequestInfo("ArgomentoEventoGestionaleFWSet");
                searchRequest2.AddSearch("IdattmonFw8e", SearchComparer.Equal, activation.EventoGestionale.Idattmon);

                // SingleOrDefault throws if two argument definitions match the name regardless of
                // case. A missing definition throws just below.
                ArgomentoEventoGestionaleFW eventoArgomento = this.EventoGestionaleFWBiz.Search(searchRequest2)
                    .Cast<ArgomentoEventoGestionaleFW>()
                    .SingleOrDefault(x => x.ArgFw8m.Equals(argument, StringComparison.InvariantCultureIgnoreCase));

                if (eventoArgomento == null)
                {
                    string error = string.Format("Expected NOT NULL ArgomentoEventoGestionale for argument '{0}'", argument);
                    throw new InvalidOperationException(error);
                }

                byte datatype = eventoArgomento.Datatype;

                byte operatore = condAtt.IndOperatore;

                switch (datatype)
                {
                    case 0: // StringType
                        // Both strings are upper-cased with the current culture before comparing;
                        // null and empty stay as they are.
                        string op1 = string.IsNullOrEmpty(argValue) ? argValue : argValue.ToUpper();
                        string op2 = string.IsNullOrEmpty(confrValue) ? confrValue : confrValue.ToUpper();
                        result = this.CompareValue<String>(op1, op2, operatore);
                        break;
                    case 1: // NumberType
                        // A number that cannot be parsed becomes 0 and a date becomes
                        // DateTime.MinValue, so "abc" = "0" compared as numbers is true.
                        double valueNumb;
                        double.TryParse(argValue, out valueNumb);

                        double condNumb;
                        double.TryParse(confrValue, out condNumb);

                        result = this.CompareValue<Double>(valueNumb, condNumb, operatore);
                        break;

                    case 2: // DateType
                        DateTime valueDate;
                        DateTime.TryParse(argValue, out valueDate);

                        DateTime condDate;
                        DateTime.TryParse(confrValue, out condDate);

                        result = this.CompareValue<DateTime>(valueDate, condDate, operatore);
                        break;

                    default:
                        if (Logger.IsWarnEnabled())
                            Logger.Warn("The DataType argument '{0}' is out of range", datatype);

                        // An unknown datatype skips the row. Its result is not combined and its
                        // IndAndor is not read, although numCond has already counted it.
                        continue;
                }

                // The first evaluated row sets the result directly.
                if (numCond == 1)
                {
                    finalResult = result;
                }
                else
                {
                    switch (operazioneLogica)
                    {
                        case 1: // and
                            finalResult &= result;
                            break;
                        case 2: // or
                            finalResult |= result;
                            break;
                        default:
                            if (Logger.IsWarnEnabled())
                                Logger.Warn("The IndAndOr argument '{0}' is out of range", operazioneLogica);

                            // An operator other than 1 or 2 skips combining this row and also
                            // skips reading its IndAndor.
                            continue;
                    }
                }

                // The current row's IndAndor decides how the next row combines; 0 or null ends
                // evaluation here.
                operazioneLogica = condAtt.IndAndor ?? 0;
                if (operazioneLogica == 0)
                    break;
            }

            return finalResult;
        }

        /// <summary>
        /// Uses Comparer&lt;T&gt;.Default, which for strings is culture-sensitive and orders null
        /// before any text.
        /// </summary>
        internal bool CompareValue<T>(T operatorOne, T operatorTwo, byte operand)
        where T : IComparable
        {
            /* 
             *      VALORE 	    DESCRIZIONE
                            0 	= (uguale)
                            1 	> (maggiore)
                            2 	>= (maggiore o uguale)
                            3 	< (minore)
                            4 	<= (minore o uguale)
                            5 	<> (diverso)             
             */

            switch (operand)
            {
                case 0: return Comparer<T>.Default.Compare(operatorOne, operatorTwo) == 0;
                case 1: return Comparer<T>.Default.Compare(operatorOne, operatorTwo) > 0;
                case 2: return Comparer<T>.Default.Compare(operatorOne, operatorTwo) >= 0;
                case 3: return Comparer<T>.Default.Compare(operatorOne, operatorTwo) < 0;
                case 4: return Comparer<T>.Default.Compare(operatorOne, operatorTwo) <= 0;
                case 5: return !(Comparer<T>.Default.Compare(operatorOne, operatorTwo) == 0);
            }

            // An operand outside 0 to 5 yields false.
            return false;
        }
        #endregion

        #region Tabella Argomenti
        /// <summary>
        /// Builds one log's argument dictionary in two passes over the event's argument
        /// definitions, sorted by Order. Order 0 entries come from the log, the session or the
        /// database, keyed by upper-cased code. Entries with Order above 0 are then computed by
        /// CalculateExpression from the values gathered so far. Add throws on a duplicate key.
        /// </summary>
        private IDictionary<string, object> ValorizzaArgomenti(LogEventoGestionaleFW eventLog)
        {
            if (eventLog == null)
                throw new ArgumentNullException("eventLog");

            IDictionary<string, object> paramValues = new Dictionary<string, object>();

            var activation = eventLog.AttivazioneEventoGestionale;
            if (activation == null)
            {
                string error = string.Format("Expected not null AttivazioneEventoGestionale for event log with ID '{0}'", eventLog.Id);
                throw new InvalidOperationException(error);
            }

            activation.LoadExternalRelations(activation.CurrentEntityDescriptor.ExternalRelations);

            var @event = activation.EventoGestionale;
            if (@event == null)
            {
                string error = string.Format("Expected not null EventoGestionale for activation with ID '{0}'", activation.Id);
                throw new InvalidOperationException(error);
            }

            // A null company becomes 0 for AZ_COD and for the description lookups.
            decimal dittaCg18 = activation.DittaCg18 != null ? activation.DittaCg18.Value : 0;

            var searchRequest1 = new SimpleSearchRequestInfo("ArgomentoEventoGestionaleFWSet", "Order");
            searchRequest1.EnablePaging = false;
            searchRequest1.AddSearch("IdattmonFw8e", SearchComparer.Equal, @event.Idattmon);

            var arguments = this.ArgomentoEventoGestionaleFWBiz.Search(searchRequest1)
                .Cast<ArgomentoEventoGestionaleFW>();

            var argumentsParams = arguments.Where(x => x.Order == 0);

            string @params = eventLog.Params;
            //arguments with order = 0
            foreach (var argument in argumentsParams)
            {
                string argCode = argument.ArgFw8m.ToUpper();

                object argumentValue = null;
                switch (argCode)
                {
                    case "DATE_INS":
                    // DATE_INS and TIME_INS both store the raw Datains DateTime; the fixed
                    // placeholder replacement is what formats them as date or time.
                    case "TIME_INS":
                        argumentValue = eventLog.Datains;
                        break;
                    case "GRP_COD":
                        // A log without a user, or without a preferred group, stores null under
                        // GRP_COD instead of leaving the key out.
                        if (eventLog.IdFw07 == null)
                            break;

                        int idUtente = eventLog.IdFw07.Value;
                        AssociazioneGruppoUtenteFW utentGruppo = this.GetAssociationGroupFromUserId(idUtente);
                        if (utentGruppo == null)
                        {
                            if (Logger.IsWarnEnabled())
                                Logger.Warn("Expected NOT NULL AssociazioneGruppoUtenteFW from IdFw07 '{0}' for LogEventoGestionaleFW with id '{1}'", idUtente, eventLog.Id);

                            break;
                        }

                        argumentValue = utentGruppo.GruppoFW.Codice;
                        break;
                    case "USR_COD":
                        // Same rule for USR_COD: a missing user id or user record stores null
                        // under the key.
                        if (eventLog.IdFw07 == null)
                            break;

                        var key = new UtenteFW.UtenteFWKey()
                            {
                                Id = eventLog.IdFw07.Value
                            };
                        var user = this.UtenteFWBiz.Read(key);
                        if (user == null)
                        {
                            if (Logger.IsWarnEnabled())
                                Logger.Warn("Expected NOT NULL User (FW07) with ID '{0}' for LogEventoGestionaleFW with id '{1}'", eventLog.IdFw07, eventLog.Id);

                            break;
                        }

                        argumentValue = user.Username;
                        break;

                    case "APP_VER":
                        argumentValue = eventLog.Versione;
                        break;
                    case "APP_NAME":
                        argumentValue = GetAppNameFromId(eventLog.IndApp);
                        break;
                    case "APP_DES":
                        argumentValue = GetAppDescriptionFromid(eventLog.IndApp);
                        break;
                    case "PC_NAME":
                        argumentValue = eventLog.Nomepc;
                        break;
                    case "IP_ADDRESS":
                        argumentValue = eventLog.Ip;
                        break;
                    case "SERVER":
                        argumentValue = this.GetServerName();
                        break;
                    case "DATABASE":
                        argumentValue = this.GetCurrentDatabase();
                        break;
                    case "PRIVAC_COD":
                        argumentValue = this.TrascoficaCodiceEventoPerPrivacy(@event.Idattmon);
                        break;
                    case "WIN_USER":
                        argumentValue = eventLog.Winuser;
                        break;
                    case "WIN_DOMAIN":
                        argumentValue = eventLog.Windomain;
                        break;
                    case "IS_ADMIN":
                        argumentValue = this.GetAdminValue(eventLog.Isadmin);
                        break;
                    case "EVENT_DES":
                        argumentValue = @event.Descr;
                        break;
                    case "AZ_COD":
                        argumentValue = dittaCg18;
                        break;
                    case "AZ_DES":
                        argumentValue = this.GetDescrizioneAzienda(dittaCg18);
                        break;
                    // These codes are read directly from Params. A null Params makes
                    // GetParameterValueFromParams throw ArgumentNullException.
                    case "CLI_COD":
                    case "FOR_COD":
                    case "ART_COD":
                    case "VAR_COD":
                    case "NUMREG_COD":
                    case "CODICE_DOC":
                    case "NUM_DOC":
                    case "SEZ_DOC":
                    case "DATA_DOC":
                    case "BIS_DOC":
                        argumentValue = this.GetParameterValueFromParams(@params, argCode);
                        break;

                    // Descriptions use type 0 for CLI and 1 for FOR, matching the gestionale
                    // transcoding.
                    case "CLI_DES":
                        argumentValue = GetDescrizioneCliFor(dittaCg18, 0, GetParameterValueFromParams(@params, "CLI_COD"));
                        break;
                    case "FOR_DES":
                        argumentValue = GetDescrizioneCliFor(dittaCg18, 1, GetParameterValueFromParams(@params, "FOR_COD"));
                        break;
                    case "ARTVAR_DES":
                        argumentValue = GetDescrizioneArtVar(dittaCg18, GetParameterValueFromParams(@params, "ART_COD"), GetParameterValueFromParams(@params, "VAR_COD"));
                        break;
                    // Unknown codes fall back to a Params tag of the same name, so custom
                    // arguments can be passed as <CODE=value/>.
                    default:
                        string debugMessage = string.Format("Argument '{0}' not listed but i try to found value from '{1}'...", argCode, @params);
                        if (Logger.IsDebugEnabled())
                            Logger.Debug(debugMessage);

                        argumentValue = this.GetParameterValueFromParams(@params, argCode);
                        break;
                }

                paramValues.Add(argCode, argumentValue);
            }

            //arguments with order > 0
            var argumentsFunction = arguments.Where(x => x.Order > 0);

            foreach (var argument in argumentsFunction)
            {
                string cause = null;
                // Later expressions can use earlier computed ones because the dictionary grows in
                // Order sequence. A failing expression is logged and its key is left out, which
                // makes any condition on it throw in ValoreCondizioneBase.
                object value = argument.CalculateExpression(paramValues, out cause);

                if (!string.IsNullOrEmpty(cause))
                {
                    string error = string.Format("'{0}' - Id gestione attività: '{1}' - Id attività: '{2}' - Errore in ValorizzaArgomenti: '{3}'", DateTime.Now, @event.Idattmon, eventLog.Id, cause);

                    if (Logger.IsErrorEnabled())
                        Logger.Error(error);
                }
                else
                {
                    // The key is stored exactly as written in ArgFw8m, not upper-cased.
                    paramValues.Add(argument.ArgFw8m, value);
                }
            }

            return paramValues;
        }

        /// <summary>
        /// Only 1 gives "Si"; null and every other value give "No".
        /// </summary>
        private string GetAdminValue(byte? isAdmin)
        {
            if (isAdmin == null)
                return "No";

            if (isAdmin.Value == 1)
                return "Si";

            return "No";
        }

        /// <summary>
        /// Looks up an article and option description with an empty language code. An empty option
        /// is sent as '' and an empty article as NULL, which matches no row under standard SQL
        /// comparison. No row returns null.
        /// </summary>
        private string GetDescrizioneArtVar(decimal dittaCg18, string codArt, string codVar)
        {
            var loginSession = FrameworkServices.Session;
            using (IWrappedConnectionProvider wrappedConnectionProvider = loginSession.ConnectionProvider.Wrap())
            {
                DbConnection dbConnection = wrappedConnectionProvider.Connection;

                using (IDbCommand dbCommand = dbConnection.CreateCommand())
                {
                    dbCommand.CommandText =
@"SELECT MG87_DESCART As Descrizione
FROM MG87_ARTDESC WITH (NOLOCK)
WHERE MG87_DITTA_CG18 = @CodDitta AND 
      MG87_CODART_MG66 = @CodArt AND 
      MG87_OPZIONE_MG5E = @CodVar AND 
      MG87_LINGUA_MG52 = ''";

                    IDbDataParameter parameter1 = dbCommand.CreateParameter();
                    parameter1.ParameterName = "CodDitta";
                    parameter1.Value = dittaCg18;
                    dbCommand.Parameters.Add(parameter1);

                    IDbDataParameter parameter2 = dbCommand.CreateParameter();
                    parameter2.ParameterName = "CodArt";
                    if (string.IsNullOrEmpty(codArt))
                        parameter2.Value = DBNull.Value;
                    else
                        parameter2.Value = codArt;

                    dbCommand.Parameters.Add(parameter2);

                    IDbDataParameter parameter3 = dbCommand.CreateParameter();
                    parameter3.ParameterName = "CodVar";
                    if (string.IsNullOrEmpty(codVar))
                        parameter3.Value = "";
                    else
                        parameter3.Value = codVar;

                    dbCommand.Parameters.Add(parameter3);

                    IDataReader reader = dbCommand.ExecuteReader();

                    if (!reader.Read())
                    {
                        if (Logger.IsDebugEnabled())
                            Logger.Debug("Art description not found for art with code '{0}', company id '{1}' and var '{2}'", codArt, dittaCg18, codVar);

                        return null;
                    }

                    return reader.GetString(reader.GetOrdinal("Descrizione"));
                }
            }
        }

        /// <summary>
        /// Returns the registry name for the customer or supplier code of the company, or null when
        /// no row matches. An empty code is sent as NULL and matches nothing.
        /// </summary>
        private string GetDescrizioneCliFor(decimal dittaCg18, int tipoCf, string codCliFor)
        {
            var loginSession = FrameworkServices.Session;
            using (IWrappedConnectionProvider wrappedConnectionProvider = loginSession.ConnectionProvider.Wrap())
            {
                DbConnection dbConnection = wrappedConnectionProvider.Connection;

                using (IDbCommand dbCommand = dbConnection.CreateCommand())
                {
                    dbCommand.CommandText =
@"SELECT CG16_RAGSOANAG As Descrizione
FROM CG16_ANAGGEN WITH (NOLOCK) 
     INNER JOIN CG44_CLIFOR WITH (NOLOCK) ON CG44_CODICE_CG16 = CG16_CODICE
WHERE CG44_DITTA_CG18 = @CodDitta AND CG44_TIPOCF = @TipoCf AND CG44_CLIFOR = @CodCliFor";

                    IDbDataParameter parameter1 = dbCommand.CreateParameter();
                    parameter1.ParameterName = "CodDitta";
                    parameter1.Value = dittaCg18;
                    dbCommand.Parameters.Add(parameter1);

                    IDbDataParameter parameter2 = dbCommand.CreateParameter();
                    parameter2.ParameterName = "TipoCf";
                    parameter2.Value = tipoCf;
                    dbCommand.Parameters.Add(parameter2);

                    IDbDataParameter parameter3 = dbCommand.CreateParameter();
                    parameter3.ParameterName = "CodCliFor";
                    if (string.IsNullOrEmpty(codCliFor))
                        parameter3.Value = DBNull.Value;
                    else
                        parameter3.Value = codCliFor;

                    dbCommand.Parameters.Add(parameter3);

                    IDataReader reader = dbCommand.ExecuteReader();

                    if (!reader.Read())
                    {
                        if (Logger.IsDebugEnabled())
                            Logger.Debug("CliFor description not found for clifor with id '{0}', company id '{1}' and type '{2}'", codCliFor, dittaCg18, tipoCf);

                        return null;
                    }

                    return reader.GetString(reader.GetOrdinal("Descrizione"));
                }
            }
        }

        /// <summary>
        /// Extracts the value of a &lt;CODE=value/&gt; tag. Example: in
        /// "&lt;CLI_COD=C001/&gt;&lt;FOR_COD=F9/&gt;" the tag "&lt;FOR_COD=" starts at 15, the
        /// value at 24, and "/&gt;" follows at 26, giving "F9". A missing tag returns null; a tag
        /// with no "/&gt;" after it makes Substring throw ArgumentOutOfRangeException.
        /// </summary>
        internal string GetParameterValueFromParams(string @params, string code)
        {
            if (@params == null)
                throw new ArgumentNullException("params");

            if (code == null)
                throw new ArgumentNullException("code");

            // Only the code is trimmed. The first occurrence wins, and the "=" in the tag keeps
            // "<ARG01=" from matching inside "<ARG011=".
            code = code.Trim();

            string tag = string.Format("<{0}=", code);

            int index = @params.IndexOf(tag);
            if (index < 0)
                return null;

            index += tag.Length;

            return @params.Substring(index, @params.IndexOf("/>", index) - index);
        }

        /// <summary>
        /// Returns the company's registry name, or null with a warning when no row matches.
        /// </summary>
        private string GetDescrizioneAzienda(decimal dittaCg18)
        {
            var loginSession = FrameworkServices.Session;
            using (IWrappedConnectionProvider wrappedConnectionProvider = loginSession.ConnectionProvider.Wrap())
            {
                DbConnection dbConnection = wrappedConnectionProvider.Connection;

                using (IDbCommand dbCommand = dbConnection.CreateCommand())
                {
                    dbCommand.CommandText =
@"SELECT CG16_RAGSOANAG AS Descrizione
FROM CG16_ANAGGEN WITH (NOLOCK)
     INNER JOIN CG18_ANADITTABASE WITH (NOLOCK) ON CG18_CODICE_CG16 = CG16_CODICE
WHERE CG18_DITTA = @CodDitta";

                    IDbDataParameter parameter1 = dbCommand.CreateParameter();
                    parameter1.ParameterName = "CodDitta";
                    parameter1.Value = dittaCg18;
                    dbCommand.Parameters.Add(parameter1);

                    IDataReader reader = dbCommand.ExecuteReader();

                    if (!reader.Read())
                    {
                        if (Logger.IsWarnEnabled())
                            Logger.Warn("Company description not found for company with id '{0}'", dittaCg18);

                        return null;
                    }

                    return reader.GetString(reader.GetOrdinal("Descrizione"));
                }
            }
        }

        /// <summary>
        /// Returns the value of FNFW_TRASCODIFICA_EVENTO_PRIVACY for the event id; it fills both
        /// the &lt;&lt;PRIVAC_COD&gt;&gt; placeholder and the PRIVAC_COD argument.
        /// </summary>
        private int TrascoficaCodiceEventoPerPrivacy(short idattmon)
        {
            var loginSession = FrameworkServices.Session;
            using (IWrappedConnectionProvider wrappedConnectionProvider = loginSession.ConnectionProvider.Wrap())
            {
                DbConnection dbConnection = wrappedConnectionProvider.Connection;

                using (IDbCommand dbCommand = dbConnection.CreateCommand())
                {
                    dbCommand.CommandText = "SELECT DBO.FNFW_TRASCODIFICA_EVENTO_PRIVACY(@EventId)";

                    IDbDataParameter paramEventId = dbCommand.CreateParameter();
                    paramEventId.ParameterName = "EventId";
                    paramEventId.Value = idattmon;
                    dbCommand.Parameters.Add(paramEventId);

                    return Convert.ToInt32(dbCommand.ExecuteScalar());
                }
            }
        }

        private string GetServerName()
        {
            var loginSession = FrameworkServices.Session;
            using (IWrappedConnectionProvider wrappedConnectionProvider = loginSession.ConnectionProvider.Wrap())
            {
                DbConnection dbConnection = wrappedConnectionProvider.Connection;

                using (IDbCommand dbCommand = dbConnection.CreateCommand())
                {
                    dbCommand.CommandText = "SELECT @@servername AS NomeServer";
                    IDataReader reader = dbCommand.ExecuteReader();

                    if (!reader.Read())
                        return null;

                    return reader.GetString(reader.GetOrdinal("NomeServer"));
                }
            }
        }

        /// <summary>
        /// Uses the session connection directly, without Wrap, and returns its Database name.
        /// </summary>
        private string GetCurrentDatabase()
        {
            var loginSession = FrameworkServices.Session;
            var connectionProvider = loginSession.ConnectionProvider;
            return connectionProvider.Connection.Database;
        }

        /// <summary>
        /// Null or 0 gives "Non definito" and 1 and 2 give fixed labels. Any other value throws,
        /// which aborts the current run.
        /// </summary>
        private string GetAppDescriptionFromid(byte? indApp)
        {
            if (indApp == null || indApp.Value == 0)
                return "Non definito";

            if (indApp.Value == 1)
                return "SolraDex Jalvotro Enterprise";

            if (indApp.Value == 2)
                return "SolraDex Jalvotro Sprint";

            string strMessage = string.Format("Expected 'indApp' between 0 and 2 but it's value is '{0}'", indApp.Value);
            throw new ArgumentOutOfRangeException(Convert.ToString(indApp), strMessage);
        }

        /// <summary>
        /// Same mapping rule as GetAppDescriptionFromid, with shorter labels.
        /// </summary>
        private string GetAppNameFromId(byte? indApp)
        {
            if (indApp == null || indApp.Value == 0)
                return "Non definito";

            if (indApp.Value == 1)
                return "Jalvotro Enterprise";

            if (indApp.Value == 2)
                return "Jalvotro Sprint";

            string strMessage = string.Format("Expected 'indApp' between 0 and 2 but it's value is '{0}'", indApp.Value);
            throw new ArgumentOutOfRangeException(Convert.ToString(indApp), strMessage);
        }
        #endregion

        /// <summary>
        /// Makes one query per call, and both runs call it for every candidate log.
        /// </summary>
        private bool IsWfoActivation(int idFw8h)
        {
            var request = new SimpleSearchRequestInfo("AttivazioneEventoWFOFWSet");
            request.AddSearch("IdFw8h", SearchComparer.Equal, idFw8h);

            // L'attivazione è di tipo WFO se esiste almeno una registrazione associata
            var result = EventoGestionaleWfoFWBiz.Search(request);
            return result.Any();
        }

        /// <summary>
        /// Highest valid id with FlgElaborata = 0 whose activation has no WFO row. The inner joins
        /// also drop rows whose activation or event is missing. Returns 0 when nothing is pending.
        /// </summary>
        private int GetLastRealTimeLogId()
        {
            var loginSession = FrameworkServices.Session;
            using (IWrappedConnectionProvider wrappedConnectionProvider = loginSession.ConnectionProvider.Wrap())
            {
                DbConnection dbConnection = wrappedConnectionProvider.Connection;
                using (IDbCommand dbCommand = dbConnection.CreateCommand())
                {
                    dbCommand.CommandText =
@"SELECT MAX(isnull(FW8I_ID, 0)) MaxId
FROM FW8I_MONLOGATT WITH (NOLOCK) 
     INNER JOIN FW8H_MONREGISTRAZ WITH (NOLOCK) ON FW8H_ID = FW8I_ATTREG_FW8H 
     INNER JOIN FW8E_MONATTIV WITH (NOLOCK) ON FW8E_IDATTMON = FW8H_IDATTMON_FW8E 
     LEFT JOIN FW8Y_ATTIVAZIONIWFO WITH (NOLOCK) ON FW8Y_ID_FW8H = FW8H_ID 
WHERE FW8I_FLGELABORATA = 0 AND FW8Y_ID_FW8H IS NULL AND ISNULL(FW8I_INDVALIDA, 0) = 0";

                    IDataReader reader = dbCommand.ExecuteReader();
                    int maxIdIndex = reader.GetOrdinal("MaxId");
                    if (!reader.Read() || reader.IsDBNull(maxIdIndex))
                        return 0;

                    return reader.GetInt32(maxIdIndex);
                }
            }
        }

        /// <summary>
        /// Highest pending, valid id of an activation that appears in VFW8I_MONLOGATT with FLGAGGR
        /// = 1, or 0 when there is none. An activation id of 0 throws ArgumentNullException.
        /// </summary>
        private int GetHighestSummaryLogId(int activationId)
        {
            if (activationId == 0)
                throw new ArgumentNullException("activationId");

            int logId = 0;

            var loginSession = FrameworkServices.Session;
            var connectionProvider = loginSession.ConnectionProvider;
            using (IWrappedConnectionProvider wrapped = connectionProvider.Wrap())
            {
                var connection = wrapped.Connection;
                using (IDbCommand dbCommand = connection.CreateCommand())
                {
                    dbCommand.CommandText =
    @"
        SELECT MAX(FW8I_ID) AS LASTID
        FROM FW8I_MONLOGATT WITH(NOLOCK)
             INNER JOIN VFW8I_MONLOGATT WITH(NOLOCK) ON FW8L_IDRAGR_FW8H = FW8I_ATTREG_FW8H
        WHERE FW8I_ATTREG_FW8H = @ActivationId AND FLGAGGR = 1 AND FW8I_FLGELABRIEP = 0 AND ISNULL(FW8I_INDVALIDA, 0) = 0";

                    IDbDataParameter recordErrorParam = dbCommand.CreateParameter();
                    recordErrorParam.ParameterName = "ActivationId";
                    recordErrorParam.Value = activationId;
                    dbCommand.Parameters.Add(recordErrorParam);

                    IDataReader reader = dbCommand.ExecuteReader();
                    if (reader.Read())
                    {
                        int lastIdIndex = reader.GetOrdinal("LASTID");
                        if (reader.IsDBNull(lastIdIndex))
                            return logId;

                        logId = reader.GetInt32(lastIdIndex);
                    }
                }
            }

            return logId;
        }
    }
}
