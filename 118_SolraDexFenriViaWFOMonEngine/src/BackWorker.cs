/*
 * Reads unprocessed monitoring log rows from a SQL Server database, checks each row against its
 * registered conditions, sends the qualifying ones to a remote REST service, and then marks each
 * row as processed. A caller constructs BackWorker, calls Initialize once, and then calls
 * ElaboraEventi for each batch. For every row, ValorizzaArgomenti first fills two shared instance
 * dictionaries: argument values keyed by code, and entity key values keyed by property name.
 * CondizioneValida reads the first dictionary to combine the row's conditions. Notify then either
 * calls action/{id} using argument ARG01, or fetches the entity XML with GetEntity (driven by the
 * key dictionary) and posts it to /wfo_notify. Because the dictionaries and the connection are
 * reused from row to row, these steps must run in this order for each row.
 */
using System;
using Newtonsoft.Json.Linq;
using RestSharp;
using Dapper;
using Newtonsoft.Json;
using System.Collections.Generic;
using NLog;
using NLog.Config;
using NLog.Targets;
using System.Linq;
using System.Data.Common;
using System.Data.SqlClient;
using System.Web;

namespace SolraDex.FenriVia.WFO.MonEngine
{
    /// <summary>
    /// Holds one connection object and per-row argument state. Initialize must run before
    /// ElaboraEventi, because only Initialize creates the dictionaries and the connection.
    /// </summary>
    public class BackWorker : WFOClientBase
    {
        /// <summary>
        /// The logger is shared by all instances, so a path passed to any constructor changes where
        /// every instance writes its log.
        /// </summary>
        static Logger logger = LogManager.GetCurrentClassLogger();
        /// <summary>
        /// Maps argument codes (upper-cased, trailing spaces trimmed) to string values for the row
        /// being processed. ValorizzaArgomenti rebuilds it for each row; CondizioneValida and
        /// action read it.
        /// </summary>
        Dictionary<string, string> gdicArgValues;
        /// <summary>
        /// Maps key property names to values. GetEntity serializes it to JSON and sends it as the
        /// entity key.
        /// </summary>
        Dictionary<string, string> gdiKeyArgValues;
        /// <summary>
        /// Read once in Initialize and returned as the value of the SERVER argument.
        /// </summary>
        private string nomeServer;

        /// <summary>
        /// Only stores the connection string and, if asked, redirects file logging. No database
        /// work happens until Initialize.
        /// </summary>
        public BackWorker(string connectionString, string pathLog = "")
        {
            if (!string.IsNullOrEmpty(pathLog))
            {
                try
                {
                    // The trailing backslash is trimmed and backslashes become forward slashes.
                    // For example, "C:\logs\" yields "C:/logs/LogWorkFlow_<yyyyMMdd>.txt". The
                    // date is fixed at construction time, so a long-lived instance keeps writing
                    // to that day's file.
                    pathLog = pathLog.TrimEnd('\\');
                    (((NLog.Targets.Wrappers.WrapperTargetBase)LogManager.Configuration.FindTargetByName("all_file")).WrappedTarget as FileTarget).FileName = string.Format("{0}/LogWorkFlow_{1}.txt", pathLog.Replace(@"\", "/"), DateTime.Now.ToString("yyyyMMdd"));
                    // Already-created loggers, including the static one above, pick up the new
                    // file name only after this call. Any failure is swallowed, for example a
                    // missing all_file target or a target that is not a wrapper, and the existing
                    // log configuration stays in force.
                    LogManager.ReconfigExistingLoggers();
                }
                catch (Exception) { }
            }

            // Set before Initialize, which builds the SqlConnection from this value.
            this.connectionString = connectionString;
        }

        /// <summary>
        /// Returns 0 on success, -1 if any exception occurs (it is logged), -2 when
        /// sottoscrizioneId is -1 after LoadParams, and -3 when IsActivated is false. The -2 and -3
        /// exits skip reading the server name.
        /// </summary>
        public int Initialize()
        {
            try
            {
                logger.Trace("WFO Initialize start");

                // The dictionaries are created here rather than in the constructor, so calling
                // ElaboraEventi without a successful Initialize fails on null state.
                gdicArgValues = new Dictionary<string, string>();
                gdiKeyArgValues = new Dictionary<string, string>();

                // The connection object is created before LoadParams runs.
                conn = new SqlConnection(connectionString);
                LoadParams();

                if (sottoscrizioneId == -1)
                    return -2;

                if (!IsActivated)
                    return -3;

                OpenConnection();

                // The server name is cached so the SERVER argument does not need a query for every
                // row.
                nomeServer = conn.QuerySingle<string>("select @@servername AS NomeServer");

                CloseConnection();

                logger.Trace("Initialize end");
                return 0;
            }
            catch (Exception ex)
            {
                logger.Error("Initialize {0}", ex.Message);
                return -1;
            }
        }

        /// <summary>
        /// Either returns true or throws; no path returns false. The caller's error flag is
        /// therefore set only through its catch block.
        /// </summary>
        private bool Notify(FW8IMonLogAtt monAtt)
        {
            logger.Info("Notify start id: {4} entita: {0} - evento: {1} - id_evento: {2} - id_attivazione: {3}", monAtt.FW8W_ENTITA, monAtt.FW8W_NOMEWFO, monAtt.FW8H_IDATTMON_FW8E, monAtt.FW8I_ATTREG_FW8H, monAtt.FW8I_ID);
            List<string> lstRisult;
            RestRequest request = new RestRequest();
            request.Resource = "/wfo_notify";

            string xml = "";

            // Checks the required inputs before any network call. Each failure becomes an
            // exception message that the caller logs.
            if (sottoscrizioneId < 0)
                throw new Exception("MissingIdSottoscrizione");

            if (string.IsNullOrEmpty(monAtt.FW8W_ENTITA))
                throw new Exception("MissingTipoEntita");

            if (string.IsNullOrEmpty(monAtt.FW8W_NOMEWFO))
                throw new Exception("MissingEvento");

            // Rows for the execute event go through action. Every other event fetches the entity
            // XML and posts it to /wfo_notify through the base class Execute.
            if (monAtt.FW8H_IDATTMON_FW8E == EVENTO_ESEGUI_ID)
            {
                lstRisult = this.action(monAtt);
            }
            else
            {
                xml = GetEntity(monAtt);

                // GetEntity can return the body of a tolerated NotFound response. If that body is
                // empty, the row fails here.
                if (string.IsNullOrEmpty(xml))
                    throw new Exception("MissingXmlEntitaServizio");

                // The caller reaches Notify only when the company id has a value, so
                // CG18_IDPOLYEDRO is set here.
                lstRisult = Execute<List<string>>(request, new RequestWFONotify() { idSottoscrizione = sottoscrizioneId, xmlEntita = NormalizeXml(xml), tipoEntita = monAtt.FW8W_ENTITA, evento = monAtt.FW8W_NOMEWFO, aziendaId = monAtt.CG18_IDPOLYEDRO, utenteId = monAtt.FW07_IDPOLYEDRO, utente = monAtt.FW07_USERNAME });
            }

            // The service answers with a list of strings. The first element is "0" on success;
            // otherwise the second element carries the error text.
            if (lstRisult == null || lstRisult.Count == 0)
                throw new Exception("MissingResultNotifyWFO");

            if (lstRisult[0] != "0")
                throw new Exception(string.Format("ErrorNotify WFO id_evento: {1} - error: {0}", lstRisult[1], monAtt.FW8I_ID));

            // The second element is logged only when present, because a success reply may contain
            // just the status.
            logger.Info("Notify end entita result: {0} - {1}", lstRisult[0], lstRisult.Count > 1 ? lstRisult[1] : "");
            return true;
        }

        //eseguo la risorsa action/{id}
        private List<string> action(FW8IMonLogAtt monAtt)
        {
            // Calls the action/{id} resource with ARG01 as the id, enriches the returned JSON, and
            // forwards it through Execute.
            logger.Trace("action start - arguments: {0}", gdicArgValues.Count);
            List<string> lstRisult;
            // AddUrlSegment below fills the {id} placeholder. For example, ARG01 "17" gives the
            // path action/17.
            RestRequest request = new RestRequest("action/{id}");

            if (string.IsNullOrEmpty(tokenServizio))
                throw new Exception("MissingTokenServizio");

            if (string.IsNullOrEmpty(urlServizio))
                throw new Exception("MissingUrlWFO");

            // A new client is built on each call, with its base URL taken from urlServizio.
            RestClient client = new RestClient();

            // ARG01 exists only if the event's argument definitions produced it in
            // ValorizzaArgomenti.
            if (gdicArgValues.ContainsKey("ARG01") == false)
                throw new Exception("MissingEseguiARG01");

            string risorsa = gdicArgValues["ARG01"];

            client.BaseUrl = new Uri(urlServizio);
            request.Method = Method.GET;
            request.AddHeader("wfo-token", tokenServizio);
            request.AddParameter("utente", monAtt.FW07_USERNAME);
            // A missing company id is sent as 0.
            request.AddParameter("aziendaId", monAtt.CG18_IDPOLYEDRO.HasValue ? monAtt.CG18_IDPOLYEDRO.Value : 0);
            request.AddUrlSegment("id", risorsa);

            IRestResponse response = client.Execute(request);

            // Transport failures such as timeouts or DNS errors appear as ErrorException. HTTP
            // errors appear only through StatusCode, so both are checked.
            if (response.ErrorException != null)
            {
                throw new ApplicationException(string.Format("action: {0}", response.ErrorMessage), response.ErrorException);
            }

            if (response.StatusCode != System.Net.HttpStatusCode.OK)
            {
                throw new ApplicationException(string.Format("action ExceptionStatusCode: {0} tipoEntita: {1} risorsa: {2}", response.StatusCode, monAtt.FW8W_ENTITA, risorsa));
            }

            logger.Trace(string.Format("action servizio response: {0}", response.Content));

            // The cast fails if the response body is not a JSON object.
            JObject jobj = (JObject)JsonConvert.DeserializeObject(response.Content);

            // JObject.Add throws if the response already contains a property with the same name,
            // so the service reply must not include any of these keys.
            jobj.Add("idSottoscrizione", sottoscrizioneId);
            jobj.Add("tipoEntita", monAtt.FW8W_ENTITA);
            jobj.Add("evento", monAtt.FW8W_NOMEWFO);
            jobj.Add("utente", userAuth);
            jobj.Add("utenteId", monAtt.FW07_IDPOLYEDRO);
            jobj.Add("azienda", company);

            // aziendaId is added only when known, unlike the query parameter above, which falls
            // back to 0.
            if (monAtt.CG18_IDPOLYEDRO.HasValue)
                jobj.Add("aziendaId", monAtt.CG18_IDPOLYEDRO);

            jobj.Add("applicativo", APPID);

            // The entity XML arrives HTML-encoded and is decoded before being sent on.
            jobj["xmlEntita"] = HttpUtility.HtmlDecode((string)jobj["xmlEntita"]);

            // The same request object, still pointing at action/{id}, is passed to Execute with
            // the enriched JSON text.
            lstRisult = Execute<List<string>>(request, jobj.ToString());

            logger.Trace("action end xml: {0}", lstRisult.ToString());

            return lstRisult;
        }

        /// <summary>
        /// Posts the serialized key dictionary to application_getEntity and returns the raw
        /// response body, which Notify treats as the entity XML.
        /// </summary>
        private string GetEntity(FW8IMonLogAtt monAtt)
        {
            logger.Trace("GetEntity start");

            RestRequest request = new RestRequest("application_getEntity");

            if (string.IsNullOrEmpty(tokenServizio))
                throw new Exception("MissingTokenServizio");

            if (string.IsNullOrEmpty(urlServizio))
                throw new Exception("MissingUrlWFO");

            RestClient client = new RestClient();

            // RestSharp 106.10 and later leave a new request without a JSON serializer.
            request.JsonSerializer = new RestSharp.Serialization.Json.JsonSerializer();

            // The key dictionary becomes a JSON object. For example, one key CODE with value 42
            // gives {"CODE":"42"}.
            string sKeyArgvalue = request.JsonSerializer.Serialize(gdiKeyArgValues);

            client.BaseUrl = new Uri(urlServizio);
            // With POST, these parameters are sent as form values rather than in the query string.
            request.Method = Method.POST;
            request.AddHeader("wfo-token", tokenServizio);
            request.AddParameter("utente", monAtt.FW07_USERNAME);
            request.AddParameter("aziendaId", monAtt.CG18_IDPOLYEDRO.HasValue ? monAtt.CG18_IDPOLYEDRO.Value : 0);
            request.AddParameter("tipoEntita", monAtt.FW8W_ENTITA);
            request.AddParameter("chiaveEntita", sKeyArgvalue);

            IRestResponse response = client.Execute(request);

            // Transport errors carry the row id in the message so the failing row can be found in
            // the log.
            if (response.ErrorException != null)
            {
                throw new ApplicationException(string.Format("GetEntity id_evento: {1}, errore_ {0}", response.ErrorMessage, monAtt.FW8I_ID), response.ErrorException);
            }

            if (response.StatusCode != System.Net.HttpStatusCode.OK)
            {
                // For event activity 93, a NotFound answer is not an error, and the response body
                // is returned as it is.
                if(!(monAtt.FW8H_IDATTMON_FW8E == 93 && response.StatusCode == System.Net.HttpStatusCode.NotFound))
                { 
                    logger.Trace("GetEntity StatusCode: {0}", response.StatusCode);
                    var ex = new ApplicationException(string.Format("GetEntity ExceptionStatusCode: {0} tipoEntita: {1} chiaveEntita: {2}", response.StatusCode, monAtt.FW8W_ENTITA, sKeyArgvalue));
                    // The status code is stored in Data so that ElaboraEventi can recognise
                    // NotFound and skip logging it as an error.
                    ex.Data.Add("StatusCode", response.StatusCode);
                    throw ex;
                }
            }

            logger.Trace("GetEntity end StatusCode: {1} xml: {0}", response.Content, response.StatusCode);
            return response.Content;
        }

        /// <summary>
        /// Does no cleanup and always reports success.
        /// </summary>
        public bool Terminate()
        {
            return true;
        }


        /// <summary>
        /// Processes one batch and returns how many rows went through Notify without an exception.
        /// Failures of individual rows are logged and do not stop the batch. A failure outside the
        /// row loop is logged and rethrown.
        /// </summary>
        public int ElaboraEventi()
        {
            logger.Trace("Elabora eventi start");
            int myResult = 0;
            try
            {
                // Taking the current highest pending id first bounds the batch, so rows inserted
                // while it runs wait for the next call. NOLOCK lets both reads see uncommitted
                // rows.
                long maxFW8I_ID = 0;
                OpenConnection();
                maxFW8I_ID = conn.QuerySingle<long>(@" SELECT  isnull(MAX(FW8I_ID), 0) MAX_FW8I_ID 
                            FROM FW8I_MONLOGATT WITH (NOLOCK) 
                            INNER JOIN FW8H_MONREGISTRAZ WITH (NOLOCK) ON FW8H_ID = FW8I_ATTREG_FW8H 
                            INNER JOIN FW8E_MONATTIV WITH (NOLOCK) 
                                 ON FW8E_IDATTMON = FW8H_IDATTMON_FW8E 
                            INNER JOIN FW8Y_ATTIVAZIONIWFO WITH (NOLOCK) 
                                 ON FW8Y_ID_FW8H = FW8H_ID 
                            WHERE FW8I_FLGELABORATA = 0
                               AND ISNULL(FW8I_INDVALIDA, 0) = 0");

                // ISNULL turns "no pending rows" into 0, so the method returns early after closing
                // the connection.
                if (maxFW8I_ID == 0)
                {
                    CloseConnection();
                    logger.Trace("Elabora eventi end senza elaborazioni");
                    return 0;
                }

                // The inner joins drop rows that lack a user, a preferred group, or a matching
                // event definition. Such rows are never selected and stay unprocessed. A row
                // matching several joined records appears once per match. Rows are read in
                // ascending id order.
                var ev = conn.Query<FW8IMonLogAtt>(string.Format(@" 
                SELECT FW8I_MONLOGATT.*, FW8H_MONREGISTRAZ.*, FW07_USERNAME, FW07_IDPOLYEDRO, FW06_CODICE, FW8E_DESCR, 
                        FW8W_NOMEWFO, FW8W_ENTITA, CG18_IDPOLYEDRO
                    FROM FW8I_MONLOGATT WITH (NOLOCK) 
                    INNER JOIN FW8H_MONREGISTRAZ WITH (NOLOCK) ON FW8H_ID = FW8I_ATTREG_FW8H
                    LEFT JOIN CG18_ANADITTABASE WITH (NOLOCK) ON CG18_DITTA = FW8H_DITTA_CG18
                    INNER JOIN FW8E_MONATTIV WITH (NOLOCK) 
                         ON FW8E_IDATTMON = FW8H_IDATTMON_FW8E 
                    INNER JOIN FW07_APPUSER WITH (NOLOCK) ON FW07_ID = FW8I_ID_FW07 
                    INNER JOIN FW00_GRPUSRASSOC WITH (NOLOCK) ON FW00_ID_FW07 = FW07_ID 
                    INNER JOIN FW06_GROUPUSR WITH (NOLOCK) ON FW06_ID = FW00_ID_FW06 AND FW00_FLGPREF = 1
                    INNER JOIN FW8Y_ATTIVAZIONIWFO WITH (NOLOCK) 
                         ON FW8Y_ID_FW8H = FW8H_ID
                    INNER JOIN FW8W_EVENTIWFO WITH (NOLOCK)
                        ON FW8W_ID_FW8E = FW8E_IDATTMON and FW8Y_ID_FW8W = FW8W_ID
                    WHERE FW8I_FLGELABORATA = 0
                       AND ISNULL(FW8I_INDVALIDA, 0) = 0 
                       AND FW8I_ID <= {0} ORDER BY FW8I_ID ", maxFW8I_ID)).ToList();

                logger.Trace("Elabora eventi {0} da controllare", ev.Count);

                // Each row has its own try block. If a row fails before the UPDATE, it stays
                // unprocessed and is picked up again by a later call.
                foreach (var monLogAtt in ev)
                {
                    try
                    {
                        // indValida 1 marks a row as skipped; flgErrorNotify 1 marks a
                        // notification that threw.
                        bool bNotifyKO = false;
                        int flgErrorNotify = 0;
                        int indValida = 0;
                        // Must run before CondizioneValida and Notify, because both read the
                        // dictionaries it fills.
                        ValorizzaArgomenti(monLogAtt);

                        // A row whose company has no mapped id is marked invalid without
                        // evaluating conditions or notifying.
                        if (monLogAtt.CG18_IDPOLYEDRO.HasValue == false)
                        {
                            logger.Warn("Azienda Alyante {0} non associata a Polyedro per l'attività: {1}", monLogAtt.FW8H_DITTA_CG18, monLogAtt.FW8I_ID);
                            indValida = 1;
                        }
                        else if (CondizioneValida(monLogAtt))
                        {
                            try
                            {
                                bNotifyKO = !Notify(monLogAtt);
                                // Counted only when Notify returns, so rows that throw are not
                                // included in the result.
                                myResult++;
                            }
                            catch (Exception ex)
                            {
                                // A NotFound carried in Data is not logged, but the row is still
                                // flagged as a failed notification below.
                                if(!(ex.Data.Contains("StatusCode") && (System.Net.HttpStatusCode)ex.Data["StatusCode"] == System.Net.HttpStatusCode.NotFound))
                                logger.Error("Notify {0}", ex.Message);
                                //se status Notfound = 0 chiave non trovata, quindi attività non eseguita
                                bNotifyKO = true;
                            }

                            flgErrorNotify = bNotifyKO ? 1 : 0;
                        }
                        else
                            indValida = 1;

                        // Marks the row processed with the time of processing, whether it was
                        // notified, failed, or skipped. The two flags record which case applied.
                        conn.Query(@"UPDATE FW8I_MONLOGATT SET 
                    FW8I_FLGELABORATA = 1, FW8I_DATAELAB = GETDATE(), FW8I_FLGERRELAB = @flgElab, 
                    FW8I_INDVALIDA = @indValida WHERE FW8I_ID = @id", new { flgElab = flgErrorNotify, indValida = indValida, id = monLogAtt.FW8I_ID });
                    }
                    catch (Exception ex)
                    {
                        logger.Error("Ciclo Notify: {0}", ex.Message);
                    }
                }

                CloseConnection();
            }
            catch (Exception ex)
            {
                logger.Error("ElaboraEventi: {0}", ex.Message);
                // The original exception is kept as the inner exception.
                throw new Exception(ex.Message, ex);
            }

            logger.Trace("Elabora eventi end");
            return myResult;
        }

        /// <summary>
        /// Rebuilds both dictionaries for one row and sets the base class company and user fields.
        /// Codes come from the argument definitions of the row's event activity.
        /// </summary>
        private void ValorizzaArgomenti(FW8IMonLogAtt monLogAtt)
        {
            int codAzienda = (int)monLogAtt.FW8H_DITTA_CG18;

            aziendaServizio = codAzienda;
            utenteServizio = monLogAtt.FW07_USERNAME;

            // Clearing the dictionaries prevents values from the previous row from leaking into
            // this row's conditions or key.
            gdicArgValues.Clear();
            gdiKeyArgValues.Clear();

            logger.Trace("ValorizzaArgomenti start");

            // Because of the full outer join, key rows without a description and description rows
            // without a key both appear. A description row pairs with a key only when its order is
            // 0; other description rows come back with null key columns.
            var args = conn.Query<FW8JMonArgDescr>(@"SELECT FW8J_ARG_FW8M , FW8J_COMANDOSQL , 
                FW8J_ORDER, FW8Z_PROPERTYNAME, FW8Z_DEFAULT
                FROM FW8Z_KEYARGSWFO WITH (NOLOCK) 
                FULL OUTER  JOIN  FW8J_MONARGDESCR WITH (NOLOCK) ON FW8J_ARG_FW8M = FW8Z_ARG_FW8M and FW8J_IDATTMON_FW8E = FW8Z_ID_FW8E ANd FW8J_ORDER = 0 
				WHERE FW8Z_ID_FW8E = @fw8eId OR FW8J_IDATTMON_FW8E = @fw8eId", new { fw8eId = monLogAtt.FW8H_IDATTMON_FW8E }).ToList();

            foreach (var arg in args)
            {
                // Codes are upper-cased and trimmed, matching how CondizioneValida looks them up.
                string argCode = (arg.FW8J_ARG_FW8M ?? "").ToUpper().TrimEnd();

                // The key default is the starting value. It survives only for rows with no
                // argument code, because the switch below overwrites it for every named code.
                string strValue = arg.FW8Z_DEFAULT ?? "";
                string strParams = monLogAtt.FW8I_PARAMS ?? "";
                logger.Trace(string.Format("ValorizzaArgomenti - codice: {0} parameters: {1} default {2}", argCode, strParams, arg.FW8Z_DEFAULT));
                if (!string.IsNullOrEmpty(argCode))
                {
                    // Known codes are computed from row columns or lookups. Any other code is read
                    // from the row's parameter string.
                    switch (argCode)
                    {
                        case "DATE_INS":
                            strValue = monLogAtt.FW8I_DATAINS.ToString("dd/MM/yyyy");
                            break;
                        case "TIME_INS":
                            strValue = monLogAtt.FW8I_DATAINS.ToString("HH:mm:ss"); ;
                            break;
                        case "GRP_COD":
                            strValue = monLogAtt.FW06_CODICE;
                            break;
                        case "USR_COD":
                            strValue = monLogAtt.FW07_USERNAME;
                            break;
                        case "APP_VER":
                            strValue = monLogAtt.FW8I_VERSIONE.ToString().TrimEnd();
                            break;
                        case "APP_NAME":
                            // Reads .Value, so a null application index throws here. The per-row
                            // catch in ElaboraEventi handles it, and the row is left unprocessed.
                            switch (monLogAtt.FW8I_INDAPP.Value)
                            {
                                case 0:
                                    strValue = "Non definito"; break;
                                case 1:
                                    strValue = "Jalvotro Enterprise"; break;
                                case 2:
                                    strValue = "Jalvotro Sprint"; break;
                                default: strValue = monLogAtt.FW8I_INDAPP.ToString().TrimEnd(); break;
                            }
                            break;
                        case "APP_DES":
                            switch (monLogAtt.FW8I_INDAPP)
                            {
                                case 0:
                                    strValue = "Non definito"; break;
                                case 1:
                                    strValue = "SolraDex Jalvotro Enterprise"; break;
                                case 2:
                                    strValue = "SolraDex Jalvotro Sprint"; break;
                                default: strValue = monLogAtt.FW8I_INDAPP.ToString().TrimEnd(); break;
                            }
                            break;
                        case "PC_NAME":
                            strValue = monLogAtt.FW8I_NOMEPC.ToString().TrimEnd();
                            break;
                        case "IP_ADDRESS":
                            strValue = monLogAtt.FW8I_IP.ToString().TrimEnd();
                            break;
                        case "SERVER":
                            strValue = this.nomeServer;
                            break;
                        case "DATABASE":
                            strValue = conn.Database;
                            break;
                        case "WIN_USER":
                            strValue = monLogAtt.FW8I_WINUSER.ToString().TrimEnd();
                            break;
                        case "WIN_DOMAIN":
                            strValue = monLogAtt.FW8I_WINDOMAIN.ToString().TrimEnd();
                            break;
                        case "IS_ADMIN":
                            var isAdmin = (int?)monLogAtt.FW8I_ISADMIN;
                            // Only an admin value of 1 gives "Si"; null or any other value gives
                            // "No".
                            strValue = isAdmin == 1 ? "Si" : "No";
                            break;
                        case "EVENT_DES":
                            strValue = monLogAtt.FW8E_DESCR;
                            break;
                        case "AZ_COD":
                            strValue = codAzienda.ToString();
                            break;
                        case "AZ_DES":
                            strValue = GetDescrizioneAzienda(codAzienda);
                            break;
                        case "CLI_DES":
                            // Type 0 looks up a customer and type 1 a supplier; each code comes
                            // from the parameter string.
                            strValue = GetDescrizioneCliFor(codAzienda, 0, GetParameterValueFromParams(strParams, "CLI_COD"));
                            break;
                        case "FOR_DES":
                            strValue = GetDescrizioneCliFor(codAzienda, 1, GetParameterValueFromParams(strParams, "FOR_COD"));
                            break;
                        case "ARTVAR_DES":
                            strValue = GetDescrizioneArtVar(codAzienda, GetParameterValueFromParams(strParams, "ART_COD"), GetParameterValueFromParams(strParams, "VAR_COD"));
                            break;
                        default:
                            strValue = GetParameterValueFromParams(strParams, argCode);
                            break;
                    }

                    // When a code is repeated, the last row wins.
                    gdicArgValues[argCode] = strValue;
                    logger.Trace(string.Format("ValorizzaArgomenti codice: {0} - valore: {1}", argCode, strValue));
                }

                //criteri di ricerca
                if (arg.FW8Z_PROPERTYNAME != null)
                {
                    // An empty computed value falls back to the key default, and then to an empty
                    // string.
                    gdiKeyArgValues[arg.FW8Z_PROPERTYNAME] = !string.IsNullOrEmpty(strValue) ? strValue : arg.FW8Z_DEFAULT ?? "";
                }
            }

            logger.Trace("ValorizzaArgomenti end");
        }

        /// <summary>
        /// QuerySingle throws when zero or several rows match. The exception is logged and an empty
        /// description is returned, so a failed lookup never fails the row.
        /// </summary>
        private string GetDescrizioneAzienda(int codAzienda)
        {
            try
            {
                return conn.QuerySingle<string>(@"SELECT CG16_RAGSOANAG FROM CG16_ANAGGEN WITH (NOLOCK) 
                     INNER JOIN CG18_ANADITTABASE WITH (NOLOCK) ON CG18_CODICE_CG16 = CG16_CODICE 
                     WHERE CG18_DITTA = @codAzienda", new { codAzienda });
            }
            catch (Exception ex)
            {
                logger.Error("GetDescrizioneAzienda: azienda non trovata CG18_DITTA: {0} - {1}", codAzienda, ex.Message);
                return "";
            }
        }

        /// <summary>
        /// Same empty-on-failure rule as GetDescrizioneAzienda, filtered by company,
        /// customer/supplier type, and code.
        /// </summary>
        private string GetDescrizioneCliFor(int codAzienda, int tipoCF, string codice)
        {
            try
            {
                return conn.QuerySingle<string>(@" SELECT CG16_RAGSOANAG FROM CG16_ANAGGEN WITH (NOLOCK) 
                INNER JOIN CG44_CLIFOR WITH (NOLOCK) ON CG44_CODICE_CG16 = CG16_CODICE 
                WHERE CG44_DITTA_CG18 = @codAzienda AND CG44_TIPOCF = @tipoCF  AND CG44_CLIFOR = @codice ", new { codAzienda, tipoCF, codice });
            }
            catch (Exception ex)
            {
                logger.Error("GetDescrizioneCliFor: elemento non trovato codAzienda: {0} tipoCF: {1} codice: {2} - {3}", codAzienda, tipoCF, codice, ex.Message);
                return "";
            }
        }

        /// <summary>
        /// Only the description row with an empty language code is read. A missing or duplicate row
        /// gives an empty string.
        /// </summary>
        private string GetDescrizioneArtVar(int codAzienda, string codArt, string codVar)
        {
            try
            {
                return conn.QuerySingle<string>(@"SELECT MG87_DESCART 
                     FROM MG87_ARTDESC WITH (NOLOCK) 
                     WHERE MG87_DITTA_CG18 = @codAzienda
                     AND MG87_CODART_MG66 = @codArt
                     AND MG87_OPZIONE_MG5E = @codVar AND MG87_LINGUA_MG52 = '' ", new { codAzienda, codArt, codVar });
            }
            catch (Exception ex)
            {
                logger.Error("GetDescrizioneArtVar: elemento non trovato codAzienda: {0} codArt: {1} codVar: {2} - {3}", codAzienda, codArt, codVar, ex.Message);
                return "";
            }
        }

        /// <summary>
        /// Extracts a value from parameters written as &lt;NAME=value/&gt;. The match is
        /// case-sensitive, and a missing name gives an empty string.
        /// </summary>
        private string GetParameterValueFromParams(string parameters, string parameter)
        {
            parameter = parameter.TrimEnd();
            int iStart = parameters.IndexOf("<" + parameter + "=");

            if (iStart > -1)
            {
                int iParamLen = parameter.Length;
                // Worked example: with parameters "<CLI_COD=C001/>" and name CLI_COD, the match is
                // at 0, so iStart becomes 0+7+2=9. The "/>" is then found at 13, and Substring(9,
                // 4) returns "C001".
                iStart = iStart + iParamLen + 2;//2 perchè devo considerare anche i caratteri <, =
                // If the closing "/>" is missing, iEnd is -1 and Substring throws.
                int iEnd = parameters.IndexOf("/>", iStart);

                return parameters.Substring(iStart, iEnd - iStart);
            }
            else
                return "";
        }

        /// <summary>
        /// Folds the conditions left to right in FW8T_PROG order, with no precedence. Each row's
        /// operator joins it to the next row. For example, A(and) B(or) C gives (A &amp;&amp; B) ||
        /// C. A row already marked invalid returns false, and a row with no conditions returns
        /// true.
        /// </summary>
        private bool CondizioneValida(FW8IMonLogAtt monLogAtt)
        {
            logger.Trace("CondizioneValida start");

            dynamic dbArg, dbCondValue;
            bool condOk = false;
            bool condPartialResult = true;
            int prevAndOr = -1;//-1 inizio, 0 nessuno, 1 and, 2 or
            int condCount = 0;

            if (monLogAtt.FW8I_INDVALIDA == 1)
                return false;

            logger.Trace("CondizioneValida - condizione da valutare");

            var cond = conn.Query<FW8TMonRegCond>(@"SELECT 
                   FW8T_ARGOMENTO, FW8J_DATATYPE, FW8T_INDOPERATORE, FW8T_INDTIPOCONFR 
                   , FW8T_VALCONFR, FW8T_ARGCONFR, FW8T_INDANDOR 
                 FROM FW8T_MONREGCOND WITH (NOLOCK) 
                 INNER JOIN FW8H_MONREGISTRAZ WITH (NOLOCK) 
                         ON FW8H_ID = FW8T_ID_FW8H 
                 INNER JOIN FW8J_MONARGDESCR WITH (NOLOCK) 
                         ON FW8J_IDATTMON_FW8E = FW8H_IDATTMON_FW8E
                        AND FW8T_ARGOMENTO = FW8J_ARG_FW8M 
                 WHERE FW8T_ID_FW8H = @fw8hId ORDER BY FW8T_PROG ", new { fw8hId = monLogAtt.FW8H_ID }).ToList();

            logger.Trace("CondizioneValida - {0} condizioni", cond.Count);

            foreach (var r in cond)
            {
                try
                {
                    // An operator of 0 ends the chain, so any later rows are ignored.
                    if (prevAndOr == 0)//nessun operatore logico verso la condizione successiva, esco
                    {
                        break;
                    }

                    // Before the first row there is no operator yet; 0 lets the first row run
                    // without combining.
                    if (prevAndOr == -1)
                        prevAndOr = 0;

                    condCount += 1;

                    // A missing argument or failed parse throws. The catch logs it and skips the
                    // row, but the row still counts in condCount and leaves the previous operator
                    // in place; a first row that fails makes the result false.
                    dbArg = gdicArgValues[r.FW8T_ARGOMENTO.ToUpper().TrimEnd()];
                    // Type 0 compares against a literal; any other type compares against another
                    // argument's value.
                    if (r.FW8T_INDTIPOCONFR == 0)
                        dbCondValue = r.FW8T_VALCONFR;
                    else
                        dbCondValue = gdicArgValues[r.FW8T_ARGCONFR.ToUpper().TrimEnd()];

                    // A data type outside 0 to 2 leaves both values as strings.
                    switch (r.FW8J_DATATYPE)
                    {
                        case 0://stringa
                            // For strings, only operators 0 and 5 bind at runtime. The ordering
                            // operators throw on dynamic strings, and the catch below handles the
                            // row.
                            dbArg = ((string)dbArg).ToUpper().TrimEnd();
                            dbCondValue = ((string)dbCondValue).ToUpper().TrimEnd();
                            break;
                        case 1://numero
                            // decimal.Parse and DateTime.Parse use the current culture, so
                            // separators and date order must match the machine's settings.
                            dbArg = decimal.Parse((string)dbArg);
                            dbCondValue = decimal.Parse((string)dbCondValue);
                            break;
                        case 2://data
                            dbArg = DateTime.Parse((string)dbArg);
                            dbCondValue = DateTime.Parse((string)dbCondValue);
                            break;
                    }

                    // An operator code outside 0 to 5 leaves condOk as it was from the previous
                    // row.
                    switch (r.FW8T_INDOPERATORE)
                    {
                        case 0:
                            condOk = dbArg == dbCondValue; logger.Trace("condizione: {0} == {1}", dbArg, dbCondValue);
                            break;
                        case 1:
                            condOk = dbArg > dbCondValue; logger.Trace("condizione: {0} > {1}", dbArg, dbCondValue);
                            break;
                        case 2:
                            condOk = dbArg >= dbCondValue; logger.Trace("condizione: {0} >= {1}", dbArg, dbCondValue);
                            break;
                        case 3:
                            condOk = dbArg < dbCondValue; logger.Trace("condizione: {0} < {1}", dbArg, dbCondValue);
                            break;
                        case 4:
                            condOk = dbArg <= dbCondValue; logger.Trace("condizione: {0} <= {1}", dbArg, dbCondValue);
                            break;
                        case 5:
                            condOk = dbArg != dbCondValue; logger.Trace("condizione: {0} <> {1}", dbArg, dbCondValue);
                            break;
                    }

                    // The first evaluated row sets the result directly. Later rows combine with
                    // the operator stored from the row before.
                    if (condCount == 1)
                        condPartialResult = condOk;
                    else
                    {
                        // Values other than 1 and 2 leave the running result unchanged.
                        switch (prevAndOr)
                        {
                            case 1://and
                                condPartialResult = condPartialResult && condOk;
                                break;
                            case 2://or
                                condPartialResult = condPartialResult || condOk;
                                break;
                        }
                    }

                    // Stored for the next row: 0 stops, 1 means and, 2 means or.
                    prevAndOr = r.FW8T_INDANDOR;

                }
                catch (Exception ex)
                {
                    logger.Error("CondizioneValida id_evento: {2} errore: {0} - condizioneParziale: {1}", ex.Message, condPartialResult, monLogAtt.FW8I_ID);
                    // A failure on the first row forces the result to false. Failures on later
                    // rows keep the result built so far.
                    if (condCount == 1)
                        condPartialResult = false;
                }
            }

            logger.Trace("CondizioneValida end - condizione: {0}", condPartialResult);
            return condPartialResult;
        }

        /// <summary>
        /// Adds nothing to the base class check.
        /// </summary>
        public override bool CheckSolnoVio()
        {
            return base.CheckSolnoVio();
        }
    }
}
