/*
 * Exposes to COM a client that registers this application with a remote workflow service and
 * pushes its metadata there. Initialize stores the connection string and tenant data. Publish then
 * runs IsSubscribe, Subscribe, LoadEntities and LoadApplicationEvents in order. Subscribe obtains
 * the sottoscrizioneId that every later load call requires, and persists a token in
 * FW90_TPSERVICES. Remote calls go through Execute, which returns a list of strings where a first
 * element of "-1" signals an error described by the second element. Progress and errors are raised
 * through NewMessage, which COM clients receive via WFOClientEvents.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Net;
using System.Data.SqlClient;
using System.Runtime.InteropServices;
using RestSharp;
using Dapper;

using SolraDex.FenriVia.WFO.MonEngine;

namespace SolraDex.FenriVia.WFO.Client
{
    [Guid("be72c469-3972-44c2-aa8c-fae68eee4ee4")]
    [ClassInterface(ClassInterfaceType.None)]
    [ComSourceInterfaces(typeof(WFOClientEvents))]
    public class WFOClient : WFOClientBase, IWFOClient
    {
        #region Costanti

        /// <summary>
        /// ClassId, InterfaceId and EventsId repeat the GUID attributes on WFOClient, IWFOClient
        /// and WFOClientEvents, so the two must be changed together.
        /// </summary>
        public const string ClassId = "be72c469-3972-44c2-aa8c-fae68eee4ee4";
        public const string InterfaceId = "deea1601-62da-4cdc-9494-21c8e2b4fbbf";
        public const string EventsId = "b47c711c-624b-4394-b0cf-83e9d437a966";

        const string TsAppId = "00000000-0000-0000-0000-000000000000";

        #endregion

        #region Delegati

        /// <summary>
        /// This signature must match WFOClientEvents.NewMessage, because COM event sinks bind to
        /// the event by its name.
        /// </summary>
        [ComVisible(false)]
        public delegate void NewMessageHandler(String text, Boolean isError = false);

        #endregion

        #region Eventi

        /// <summary>
        /// Every raise site checks for null first, so the event is optional for managed callers.
        /// </summary>
        public event NewMessageHandler NewMessage;

        #endregion

        #region Attributi

        /// <summary>
        /// Both lists are created only in Initialize; calling AddFlussoPath or AddFlussoFilterId
        /// before it fails because the lists are still null.
        /// </summary>
        List<string> flussiPath;
        /// <summary>
        /// These ids narrow the next InstallaFlussi run, which clears them after building its
        /// query.
        /// </summary>
        List<int> flussiIds;

        #endregion

        #region Stato

        public override int StatusCode { get; protected set; }
        public override string ErrorDescription { get; protected set; }
        public override bool IsActivated { get; protected set; }

        #endregion

        #region Inizializzazione

        /// <summary>
        /// Stores the connection string and the tenant data, then runs LoadParams. The
        /// SqlConnection is only constructed here; other methods open and close it around each
        /// query. If LoadParams throws, the flow lists stay null, the exception message goes into
        /// ErrorDescription, and the method returns false.
        /// </summary>
        public bool Initialize(string connectionString, int azienda, string utente)
        {
            try
            {
                this.connectionString = connectionString;
                conn = new SqlConnection(connectionString);

                aziendaServizio = azienda;
                utenteServizio = utente;

                LoadParams();               // PARAMETRI
                flussiPath = new List<string>();
                flussiIds = new List<int>();
            }
            catch (Exception ex)
            {
                StatusCode = -1;
                ErrorDescription = string.Format("Errore Initialize: {0}", ex.Message);
                if (NewMessage != null) NewMessage(ErrorDescription, false);
                return false;
            }

            return true;
        }

        /// <summary>
        /// Each step sits in its own try block, so a failed subscription still lets the entity and
        /// event loads run. Those loads then fail their sottoscrizioneId check and add to
        /// StatusCode -1. Publish appends its own messages to ErrorDescription, while the called
        /// methods overwrite it with theirs.
        /// </summary>
        public bool Publish()
        {
            // Reset so that the final check reflects only this run.
            StatusCode = 0;
            ErrorDescription = "";

            try
            {
                // IsSubscribe returns false without any remote call when no subscription or
                // procedure id is known, which sends a fresh install straight to Subscribe.
                if (!IsSubscribe())             // GIA' SOTTOSCRITTO
                {
                    if (!Subscribe())           // SOTTOSCRIZIONE
                        StatusCode = -1;
                }
            }
            catch (Exception ex)
            {
                StatusCode = -1;
                ErrorDescription += string.Format("Errore Sottoscrizione: {0}", ex.Message);
            }

            try
            {
                if (!LoadEntities())            // CARICAMENTO ENTITA
                    StatusCode = -1;
            }
            catch (Exception ex)
            {
                StatusCode = -1;
                ErrorDescription += string.Format(" Errore Caricamento entità: {0}", ex.Message);
            }

            try
            {
                // A false result ends Publish at once, before the combined notification below;
                // LoadApplicationEvents has already raised its own message by then.
                if (!LoadApplicationEvents())   // CARICAMENTO EVENTI           
                    return false;
            }
            catch (Exception ex)
            {
                StatusCode = -1;
                ErrorDescription += string.Format(" Errore Caricamento eventi: {0}", ex.Message);
            }

            if (StatusCode != 0)
                if (NewMessage != null) NewMessage(ErrorDescription, true); ;

            return (StatusCode == 0);
        }

        #endregion

        #region API

        /// <summary>
        /// Requires proceduraId. After the remote call succeeds, it clears the stored token and
        /// remote id in the FW90_TPSERVICES row with FW90_IDSERVIZIO = 5, which is the same row
        /// that SaveSubscription writes.
        /// </summary>
        public bool Unsubscribe()
        {
            try
            {
                if (proceduraId < 0)
                    throw new InvalidOperationException("MissingProceduraTP");

                var request = new RestRequest();
                request.Resource = "/wfo_unsubscribe";

                var result = Execute<List<string>>(request, new RequestWFOUnsubscribe()
                {
                    idProcedura = proceduraId
                });

                if (result == null || result.Count == 0)
                    throw new InvalidOperationException("MissingResult");

                // The remote reply protocol puts "-1" in the first element and the error text in
                // the second.
                if (result[0] == "-1")
                    throw new InvalidOperationException(string.Format("ErrorUnsubscribe: {0}", result[1]));

                OpenConnection();

                // ANNULLO DATI SEMAFORATI IN ANAGRAFICA SERVIZI
                conn.Query<String>(@"UPDATE FW90_TPSERVICES SET FW90_PWDAUTH = NULL, FW90_IDWFO = NULL  
                    WHERE  FW90_IDSERVIZIO = 5");

                CloseConnection();

                return true;
            }
            catch (Exception ex)
            {
                StatusCode = -1;
                ErrorDescription = string.Format("Errore in IsSubscribe: {0}", ex.Message);
                if (NewMessage != null) NewMessage(ErrorDescription, true);
                return false;
            }
        }

        public bool IsSubscribe()
        {
            try
            {
                // A negative id marks a value that is not yet known; sottoscrizioneId is also
                // reset to -1 at the start of Subscribe.
                if (sottoscrizioneId < 0 || proceduraId < 0)
                    return false;

                var request = new RestRequest();
                request.Resource = "/wfo_isSubscribe";

                var result = Execute<List<string>>(request, new RequestWFOIsSubscribe()
                {
                    idProcedura = proceduraId
                });

                if (result == null || result.Count == 0)
                    throw new InvalidOperationException("MissingResult");

                // The comparison is an exact, case-sensitive match on the string "True"; any other
                // reply counts as not subscribed.
                return (result[0] == "True");
            }
            catch (Exception ex)
            {
                StatusCode = -1;
                ErrorDescription = string.Format("Errore in IsSubscribe: {0}", ex.Message);
                if (NewMessage != null) NewMessage(ErrorDescription, true);
                return false;
            }
        }

        /// <summary>
        /// Requires urlServizio and proceduraId. First it registers remotely with a freshly
        /// generated token and receives the subscription id. Then it PUTs the token, that id and
        /// the database connection string to auth/{token} on urlServizio. Only after both calls
        /// succeed is the token saved locally.
        /// </summary>
        public bool Subscribe()
        {
            string currConnectionString = "";
            try
            {
                if (string.IsNullOrEmpty(urlServizio))
                    throw new InvalidOperationException("MissingUrlServizioBelnerixWFO");

                if (proceduraId < 0)
                    throw new InvalidOperationException("MissingProceduraTP");

                // Cleared first, so a failure anywhere below leaves sottoscrizioneId negative and
                // later loads refuse to run.
                sottoscrizioneId = -1;

                int i;
                
                var request = new RestRequest();
                request.Resource = "/wfo_subscribe";

                // A new GUID string on every call; the same value is sent to the remote service,
                // put in the auth URL and stored by SaveSubscription.
                tokenServizio = Guid.NewGuid().ToString();

                // CHIAMATA WEBAPI BELNERIX WFO
                var result = Execute<List<string>>(request, new RequestWFOSubscribe()
                {
                    wfo_token = tokenServizio,
                    idProcedura = proceduraId,
                    utenteAdmin = userAuth,
                    aziendaAdmin = company,
                    url = urlServizio
                });

                if (result == null || result.Count == 0)
                    throw new InvalidOperationException("MissingResult");

                if (result[0] == "-1")
                    throw new InvalidOperationException(string.Format("ErrorSubscribe: {0}", result[1]));

                // The success reply carries the new id as text; a non-numeric value throws a
                // FormatException, which the catch below reports.
                sottoscrizioneId = Int32.Parse(result[0]);

                var clientauth = new RestClient();
                clientauth.BaseUrl = new Uri(urlServizio);

                request = new RestRequest("auth/{token}", Method.PUT);
                request.AddUrlSegment("token", tokenServizio);
                request.AddParameter("idSottoscrizione", sottoscrizioneId);

                // Removes the Application Name pair before the connection string is sent. Example:
                // "Server=s;Application Name=X;Database=d" gives "Server=s;" plus ";Database=d",
                // that is "Server=s;;Database=d". If the pair is last and has no trailing
                // semicolon, everything from it onward is dropped.
                currConnectionString = connectionString;
                i = currConnectionString.IndexOf("Application Name=");
                if (i > -1)
                {
                    currConnectionString = currConnectionString.Substring(0, i);
                    i = connectionString.IndexOf(";", i);
                    if (i > -1)
                        currConnectionString += connectionString.Substring(i);
                }

                request.AddParameter("connectionstring", currConnectionString);

                // Any HTTP status other than 200 counts as a failure, and
                // responseAuth.ErrorMessage becomes the error text.
                var responseAuth = clientauth.Execute(request);
                if (responseAuth.StatusCode != HttpStatusCode.OK)
                    throw new InvalidOperationException(string.Format("ErrorSubscribe: {0}", responseAuth.ErrorMessage));

                SaveSubscription(sottoscrizioneId);

                return true;
            }
            catch (Exception ex)
            {
                StatusCode = -1;
                ErrorDescription = string.Format("Errore in Subscribe: {0}", ex.Message);
                if (NewMessage != null) NewMessage(ErrorDescription, true);
                return false;
            }
        }

        /// <summary>
        /// Unlike the public wrapper methods, this one has no catch, so the missing-subscription
        /// exception and any failure in Execute reach the caller.
        /// </summary>
        public bool DeleteEntity(string tipo)
        { 
            if (sottoscrizioneId < 0)
                throw new InvalidOperationException("MissingIdSottoscrizione");

            var request = new RestRequest();
            request.Resource = "/wfo_deleteEntity";

            var result = Execute<List<string>>(request, new RequestWFODeleteEntity()
            {
                idSottoscrizione = sottoscrizioneId,
                tipo = tipo
            });

            return true;
        }

        /// <summary>
        /// As in DeleteEntity, exceptions propagate. The value returned here does not depend on the
        /// contents of the remote reply.
        /// </summary>
        public bool IsUseEntity(string nomeEntita)
        {

            if (sottoscrizioneId < 0)
                throw new InvalidOperationException("MissingIdSottoscrizione");

            var request = new RestRequest();
            request.Resource = "/wfo_isUseEntity";

            var result = Execute<List<string>>(request, new RequestWFOIsUseEntity()
            {
                idSottoscrizione = sottoscrizioneId,
                nomeEntita = nomeEntita
            });

            return true;
        }

        /// <summary>
        /// Turns exceptions from LoadEntities(false) into StatusCode -1, a NewMessage notification
        /// and a false result.
        /// </summary>
        public bool LoadEntities()
        {
            try
            {
                LoadEntities(false);
            }
            catch (Exception ex)
            {
                StatusCode = -1;
                ErrorDescription = string.Format("Errore in Caricamento entita: {0}", ex.Message);
                if (NewMessage != null) NewMessage(ErrorDescription, true);
                return false;
            }
            return true;
        }

        /// <summary>
        /// Reads the event XML from federation/events through ExecuteLoad, normalizes it and
        /// forwards it with the subscription id to /wfo_loadApplicationEvent.
        /// </summary>
        public bool LoadApplicationEvents()
        {
            try
            {
                if (sottoscrizioneId < 0)
                    throw new InvalidOperationException("MissingIdSottoscrizione");

                var xmlEntita = ExecuteLoad(new RestRequest("federation/events"));

                // The XML is normalized once for this message and again for the request body
                // below.
                if (NewMessage != null)
                    NewMessage(string.Format("xmlEventi: {0}", NormalizeXml(xmlEntita)));

                var request = new RestRequest();
                request.Resource = "/wfo_loadApplicationEvent";

                var result = Execute<List<string>>(request, new RequestWFOLoadApplicationEvent()
                {
                    xmlEventi = NormalizeXml(xmlEntita),
                    idSottoscrizione = sottoscrizioneId
                });

                if (result == null || result.Count == 0)
                    throw new InvalidOperationException("MissingResultLoadApplicationEvents");

                if (result[0] == "-1")
                    throw new InvalidOperationException(string.Format("ErrorLoadApplicationEvents: {0}", result[1]));

                return true;
            }
            catch (Exception ex)
            {
                StatusCode = -1;
                ErrorDescription = string.Format("Errore in Caricamento eventi: {0}", ex.Message);
                // ErrorDescription was just set from string.Format, so the ?? fallback does not
                // change the value passed here.
                if (NewMessage != null) NewMessage(ErrorDescription??"", true);
                return false;
            }
        }

        /// <summary>
        /// Follows the same pattern as LoadApplicationEvents, using federation/services as the
        /// source and /wfo_loadServices as the target.
        /// </summary>
        public bool LoadServices()
        {
            try
            {
                if (sottoscrizioneId < 0)
                    throw new InvalidOperationException("MissingIdSottoscrizione");

                var xmlEntita = ExecuteLoad(new RestRequest("federation/services"));

                if (NewMessage != null)
                    NewMessage(string.Format("xmlEntita: {0}", NormalizeXml(xmlEntita)));

                var request = new RestRequest();
                request.Resource = "/wfo_loadServices";

                var result = Execute<List<string>>(request, new RequestWFOLoadServices()
                {
                    idSottoscrizione = sottoscrizioneId,
                    xmlEntita = NormalizeXml(xmlEntita)
                });

                if (result == null || result.Count == 0)
                    throw new InvalidOperationException("MissingResultLoadServices");

                if (result[0] == "-1")
                    throw new InvalidOperationException(string.Format("ErrorLoadServices: {0}", result[1]));

                return true;
            }
            catch (Exception ex)
            {
                StatusCode = -1;
                ErrorDescription = string.Format("Errore in Caricamento servizi: {0}", ex.Message);
                if (NewMessage != null) NewMessage(ErrorDescription, true);
                return false;
            }
        }

        /// <summary>
        /// The names go into the path without escaping; for example, entity "Cliente" and attribute
        /// "Nome" request federation/Cliente/Nome/structure.
        /// </summary>
        public bool UpdateAttribute(string nomeEntita, string nomeAttributo)
        {
            try
            {
                if (sottoscrizioneId < 0)
                    throw new InvalidOperationException("MissingIdSottoscrizione");

                var xmlAttributo = ExecuteLoad(new RestRequest(String.Format("federation/{0}/{1}/structure", nomeEntita, nomeAttributo)));

                if (NewMessage != null)
                    NewMessage(string.Format("proprieta: {0}", NormalizeXml(xmlAttributo)));

                if (NewMessage != null)
                    NewMessage(string.Format("tipo: {0}", nomeEntita));

                var request = new RestRequest();
                request.Resource = "/wfo_updateAttribute";

                var result = Execute<List<string>>(request, new RequestWFOUpdateAttribute()
                {
                    idSottoscrizione = sottoscrizioneId,
                    proprieta = NormalizeXml(xmlAttributo),
                    tipo = nomeEntita
                });

                if (result == null || result.Count == 0)
                    throw new InvalidOperationException("MissingResultUpdateAttribute");

                if (result[0] == "-1")
                    throw new InvalidOperationException(string.Format("ErrorUpdateAttribute: {0}", result[1]));

                return true;
            }
            catch (Exception ex)
            {
                StatusCode = -1;
                ErrorDescription = string.Format("Errore in Caricamento eventi: {0}", ex.Message);
                if (NewMessage != null) NewMessage(ErrorDescription, true);
                return false;
            }
        }

        #endregion

        #region Metodi privati

        /// <summary>
        /// Uses the same FW90_IDSERVIZIO = 5 row that Unsubscribe clears. The token is stored
        /// through PasswordStorage.XOREncrypt, together with the remote subscription id.
        /// </summary>
        void SaveSubscription(int idSubscription)
        {
            var s = new SolraDex.Alyante.Security.PasswordStorage();

            OpenConnection();

            conn.Query<String>(@"UPDATE FW90_TPSERVICES SET FW90_PWDAUTH = @token, FW90_IDWFO = @idSubscription  
                WHERE  FW90_IDSERVIZIO = 5", new
                    {
                        token = s.XOREncrypt(tokenServizio),
                        idSubscription = idSubscription
                    });

            CloseConnection();
        }

        #endregion

        #region Metodi override

        public override bool CheckSolnoVio()
        {
            return base.CheckSolnoVio();
        }

        #endregion

        #region Altri metodi

        /// <summary>
        /// Same flow as LoadEntities, but it sends aggiungiAttributi = true to the remote service.
        /// </summary>
        public  bool UpdateEntities()
        {
            try
            {
                return LoadEntities(true);
            }
            catch (Exception ex)
            {
                StatusCode = -1;
                ErrorDescription = string.Format("Errore in UpdateEntities: {0}", ex.Message);
                if (NewMessage != null) NewMessage(ErrorDescription, true);
                return false;
            }
        }

        /// <summary>
        /// Shared by LoadEntities and UpdateEntities. It throws on failure; the callers turn
        /// exceptions into StatusCode -1 and a false result.
        /// </summary>
        bool LoadEntities(Boolean isUpdate)
        {
            if (sottoscrizioneId < 0)
                throw new InvalidOperationException("MissingIdSottoscrizione");

            var xmlEntita = ExecuteLoad(new RestRequest("federation/entities"));
                
            if (NewMessage != null)
                NewMessage(string.Format("xmlEntita: {0}", NormalizeXml(xmlEntita)));

            var request = new RestRequest("/wfo_loadEntity");

            var result = Execute<List<string>>(request, new RequestWFOLoadEntity()
            {
                idSottoscrizione = sottoscrizioneId,
                aggiungiAttributi = isUpdate,
                xmlEntita = NormalizeXml(xmlEntita)
            });

            if (result == null || result.Count == 0)
                throw new InvalidOperationException("MissingResultLoadEntities");

            if (result[0] == "-1")
                throw new InvalidOperationException(string.Format("ErrorLoadEntities: {0}", result[1]));

            return true;
        }

        /// <summary>
        /// Collects flows from FW8K_FLUSSIWFO, sends them as Base64 files with a generated menu,
        /// and then marks the same rows as uploaded. There is no catch block, so a missing
        /// subscription, a database error or a remote failure is thrown to the caller.
        /// </summary>
        public bool InstallaFlussi(Boolean noPubblicati = true)
        {
            // The "1 = 1" start lets each optional filter begin with AND. The same condition
            // string is reused by the final UPDATE, so only the rows that were sent get marked.
            String condition = " WHERE 1 = 1";

            if (sottoscrizioneId < 0)
                throw new InvalidOperationException("MissingIdSottoscrizione");

            List<FlussoFile> flussi = new List<FlussoFile>();

            // The menu XML is built by string concatenation: one child item per flow is appended
            // in the loop, and the closing tags are added after it.
            String Menu = "<?xml version=\"1.0\" encoding=\"UTF-8\"?>" +
            @"<root xmlns=""http://www.solradex.com/teamportal/framework/menu/1.0"" selected_code="""" version =""20140103"">       
                <item code=""flussi_wfo.*""><description>LT('Flussi')</description><tooltip>LT('Flussi')</tooltip><alias /><type>20</type><environment>A</environment><command /><params />
                <internal>0</internal><hidden>0</hidden><license /><target /><tpservice>0</tpservice><items>";

            String cmd = "SELECT * FROM FW8K_FLUSSIWFO";

            // Example: ids 3 and 7 with noPubblicati true give " WHERE 1 = 1 AND FW8K_ID IN (3,7)
            // AND (FW8K_UPLOAD_AT IS NULL OR FW8K_UPLOAD_AT < FW8K_UPDATED_AT)".
            if (flussiIds.Count > 0)
                condition += " AND FW8K_ID IN (" + String.Join(",", flussiIds) + ")";

            // Selects flows never uploaded, or flows changed since their last upload.
            if (noPubblicati)
                condition += " AND (FW8K_UPLOAD_AT IS NULL OR FW8K_UPLOAD_AT < FW8K_UPDATED_AT)";

            OpenConnection();
            List<FW8K_Flussi> lFlussi = conn.Query<FW8K_Flussi>(cmd + condition).ToList();
            foreach (var f in lFlussi)
            {
                // A row with FW8K_ID 12 becomes the file "flusso_12.bpmn20.xml", and its menu item
                // code is "flussi_wfo.flusso_12".
                flussi.Add(new FlussoFile() { name = "flusso_" + f.FW8K_ID + ".bpmn20.xml", data = Base64Encode(f.FW8K_CODE) });

                // FW8K_NOME is escaped for XML before it goes into the description and tooltip.
                Menu += String.Format(@"<item code=""flussi_wfo.flusso_{0}""><description>LT('{1}')</description><tooltip>LT('{1}')</tooltip><alias /><type>2</type>
                        <environment>A</environment><command /><params /><internal>0</internal><hidden>0</hidden><license /><target /><tpservice>0</tpservice></item>",
                        f.FW8K_ID, System.Security.SecurityElement.Escape(f.FW8K_NOME));
            }
            CloseConnection();

            Menu += "</items></item></root>";

            // With no matching rows nothing is sent, flussiIds is kept, and the method still
            // returns true.
            if (flussi.Count > 0)
            {
                flussi.Add(new FlussoFile() { name = "wfo_menu.xml", data = Base64Encode(Menu) });

                // The id filter is already captured in condition, so clearing it here does not
                // change the UPDATE below; it only resets the filter for the next call.
                flussiIds.Clear();

                var request = new RestRequest("/wfo_installaFlussi");
                var result = Execute<List<string>>(request, new RequestWFOInstallaFlussi()
                {
                    idProcedura = proceduraId,
                    files = flussi
                });

                if (result == null || result.Count == 0)
                    throw new InvalidOperationException("MissingResultInstallaFlussi");

                // Success here requires "0" as the first element, unlike the "-1" error check used
                // by the other calls.
                if (result[0] != "0")
                    throw new InvalidOperationException(String.Format("InstallaFlussi: {0}", result[1]));

                OpenConnection();
                // GETDATE() stamps the upload time, so the noPubblicati filter skips these rows
                // until FW8K_UPDATED_AT moves past it.
                conn.Query<String>("UPDATE FW8K_FLUSSIWFO SET FW8K_STATE = 1, FW8K_UPLOAD_AT = GETDATE()" + condition);
                CloseConnection();
            }
            return true;
        }

        public void AddFlussoPath(string path)
        {
            flussiPath.Add(path);
        }

        /// <summary>
        /// Duplicate ids are kept in the list; they only repeat values inside the IN clause.
        /// </summary>
        public void AddFlussoFilterId(int id)
        {
            flussiIds.Add(id);
        }
        #endregion
    }
}
