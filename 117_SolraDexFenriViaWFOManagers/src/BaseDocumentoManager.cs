/*
 * Base manager for DocumentoTestataMG documents. It identifies each document by the session
 * company code plus the NumReg element from the entity XML's CHIAVE node. Updates read the
 * document through IDocumentoTestataMGBiz, joining this manager's external transaction when one is
 * set. They apply the changed properties, mirror a state change into StatoRDA, and publish and
 * reload. Three services are advertised: publish to DMS, approve and reject. HandleEsegui
 * dispatches them by the same constant names. After an entity is fetched, creator and last-editor
 * details are looked up in FW07_APPUSER and written into the entity XML.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Xml.Linq;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using SolraDex.Alyante.MG_Documenti;
using SolraDex.FenriVia.WFO.Common;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.Dal;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Interop;
using SolraDex.AlyCE.Protocol;
using SolraDex.FenriVia.WFO.Converters;
using System.Xml.XPath;
using SolraDex.AlyCE.Services;

namespace SolraDex.FenriVia.WFO.Managers
{
    /// <summary>
    /// Abstract: EntityName comes from the subclass, and every service URL built below is derived
    /// from it.
    /// </summary>
    public abstract class BaseDocumentoManager : BaseWithEventsManager
    {
        /// <summary>
        /// These names serve both as ApplicationService identifiers and as switch labels in
        /// HandleEsegui, so a service is only handled if both uses stay identical.
        /// </summary>
        protected const string ServicePublishDMS = "pubblicadms";
        protected const string ServiceApprova = "approva";
        protected const string ServiceRifiuta = "rifiuta";

        /// <summary>
        /// Returns false only when evento is exactly "esegui" (ordinal, case-sensitive) and
        /// xmlEntita is null or empty. Every other combination, including "Esegui" or any other
        /// event, returns true.
        /// </summary>
        public override bool ComSupportRequired(IDictionary<string, string> @params)
        {
            var action = (@params.TakeParam("evento", false));
            if (string.Equals("esegui", action))
            {
                if (string.IsNullOrEmpty(@params.TakeParam("xmlEntita", false)))
                    return false;
            }
            return true;
        }

        protected override void HandleAggiorna(XDocument xml, string jsonModifiedProperties)
        {
            base.HandleAggiorna(xml, jsonModifiedProperties);

            // deserializzo le proprietà alterate in un dizionario
            var alteredProperties = JsonConvert.DeserializeObject<Dictionary<string, string>>(jsonModifiedProperties);
            // Same guard as in the other managers: a JSON literal like "null" deserializes to null
            // and is rejected here.
            if (alteredProperties == null)
            {
                var message = string.Format("Invalid JSON '{0}'", jsonModifiedProperties);
                if (Logger.IsErrorEnabled())
                    Logger.Error(message);

                throw new ArgumentException(message, "jsonModifiedProperties");
            }

            // recupero la chiave della mia entity
            var numReg = xml.XPathSelectElement("ENTITA/CHIAVE/DocumentoTestataMG_NumReg").Value;
            // CompanyCode is a string; it is parsed as the decimal Ditta of the key below, so a
            // non-numeric value throws FormatException there.
            var ditta = FrameworkServices.Session.UserConfiguration.CompanyCode;

            // creo il biz
            var documentoBiz = new BizFactory().CreateBiz<IDocumentoTestataMGBiz>();

            // Imposto la share transaction
            var thisBiz = (IWithTransactionManagement)this;
            // When an external transaction check is set on this manager, the biz gets the same one
            // so its read and publish take part in it; otherwise the biz keeps its own default.
            if (thisBiz.CheckExternalTransaction != null)
                documentoBiz.CheckExternalTransaction = thisBiz.CheckExternalTransaction;

            var key = new DocumentoTestataMG.DocumentoTestataMGKey
            {
                Ditta = decimal.Parse(ditta),
                NumReg = numReg
            };

            if (Logger.IsDebugEnabled())
                Logger.Debug("Start reading entity with key {0}", key.ToString());

            // leggo il documento
            var document = documentoBiz.Read(key);
            if (document == null)
                throw new ArgumentException(string.Format("Expected 'DocumentoTestataMG' with key='{0}' not found", key.ToString()), "entity");

            // applico le modifiche al documento
            foreach (var change in ApplyXmlChangesOnEntity(alteredProperties, document))
            {
                if (string.Equals("DocumentoTestataMG_StatoAttualeCO_Guid", change.Key))
                {
                    //if change Stato
                    var stato = System.Convert.ToInt16(change.Value);
                    //perchè se azzero lo value è null e viene saltato il check di ogni stato di documento.
                    if (stato == 0)
                        document.SetPropertyValue("StatoRDA", null);
                    else
                        document.SetPropertyValue("StatoRDA", stato);
                }
            }
            
            // salvo
            documentoBiz.PublishAndReload(ref document);
        }

        /// <summary>
        /// Builds three services whose URLs have the form "&lt;entity name
        /// lowercased&gt;/esegui/&lt;service&gt;", for example "foo/esegui/approva". Only
        /// pubblicadms is flagged to execute immediately and declares a parameter, idknos of type
        /// string.
        /// </summary>
        public override IEnumerable<ApplicationService> GetApplicationServices()
        {
            var services = new List<ApplicationService>();
            services.Add(new ApplicationService(
                    ServicePublishDMS,
                    EntityName,
                    string.Format("{0}/esegui/{1}", EntityName.ToLower(), ServicePublishDMS),
                    true /*executeimmediatly*/,
                    false /*presenttaskresult*/,
                    null/*inputParameters*/,
                    new List<ServiceParameter>{
                        new ServiceParameter("idknos","string",false)
                    }));

            services.Add(new ApplicationService(
                    ServiceApprova,
                    EntityName,
                    string.Format("{0}/esegui/{1}", EntityName.ToLower(), ServiceApprova),
                    false /*executeimmediatly*/,
                    false /*presenttaskresult*/,
                    null/*inputParameters*/,
                    null));

            services.Add(new ApplicationService(
                    ServiceRifiuta,
                    EntityName,
                    string.Format("{0}/esegui/{1}", EntityName.ToLower(), ServiceRifiuta),
                    false /*executeimmediatly*/,
                    false /*presenttaskresult*/,
                    null/*inputParameters*/,
                    null));

            return services;
        }

        /// <summary>
        /// Handle execution of an action.
        /// </summary>
        /// <param name="azione">given action</param>
        /// <param name="entity">a reference to a valid XDocument with entity xml</param>
        /// <param name="actionParams">action parameters</param>
        protected override void HandleEsegui(string azione, XDocument entity, IDictionary<string, object> actionParams)
        {
            // The base handler runs before the action-specific work, whatever the action is.
            base.HandleEsegui(azione, entity, actionParams);
            switch (azione)
            {
                case ServicePublishDMS:
                    {
                        // PublishDMS returns null when the GUID or document code is missing.
                        // That case is saved as a failure with an empty IDKNOS.
                        var res = PublishDMS(entity);
                        // Value<string> gives null when the response has no IDKNOS property, so a
                        // missing id and a null response both lead to the failure branch.
                        string idKnos = res != null ? res.Value<string>("IDKNOS") : null;
                        string errorMessage = string.Empty;
                        // An empty id or the literal "-1" counts as a failed publish; the message
                        // then comes from the response's ERR property, or is empty if there was no
                        // response.
                        if (string.IsNullOrEmpty(idKnos) || idKnos.Equals("-1"))
                        {
                            errorMessage = res != null ? res.Value<string>("ERR") : string.Empty;
                        }
                        // The entity XML is HTML-encoded inside a CDATA section of a JSON string.
                        // idKnos and errorMessage are escaped as JSON string content.
                        SaveResponse(entity, azione, string.Format("{{\"servicename\":\"{0}\", \"idknos\": \"{1}\", \"xmlEntita\":\"<![CDATA[{2}]]>\", \"errorMessage\": \"{3}\"}}", ServicePublishDMS, System.Web.HttpUtility.JavaScriptStringEncode(idKnos), System.Web.HttpUtility.HtmlEncode(entity.ToStringWithDeclaration()), System.Web.HttpUtility.JavaScriptStringEncode(errorMessage)));
                    }
                    break;
                case ServiceApprova:
                    // Approve and reject share one routine; the flag chooses state type 2 or 3 in
                    // ApprovaRifiuta.
                    ApprovaRifiuta(entity, true);
                    break;
                case ServiceRifiuta:
                    ApprovaRifiuta(entity, false);
                    break;
                default:
                    // Unknown actions are logged and otherwise ignored, so the call still returns
                    // normally.
                    if (Logger.IsWarnEnabled())
                        Logger.Warn("HandleEsegui entity: {0}, action: {1} ignored. This actions is unsupported!", EntityName, azione);
                    break;
            }
        }

        /// <summary>
        /// Reads Do11Guid and DocumMg36 from the VALORI node and returns null if either element is
        /// absent, without calling the service. Otherwise it sends them as GUID and CODDOC, with
        /// ENTITA 1, to a CreateKnosMGDocumentoPdfFromMgDocumenti SBUS action. It parses the
        /// ActionResult text of the reply as a JObject.
        /// </summary>
        private JObject PublishDMS(XDocument entity)
        {
            var guidElement = entity.XPathSelectElement(string.Format("ENTITA/VALORI/{0}_{1}", "DocumentoTestataMG", "Do11Guid"));
            if (guidElement == null)
            {
                if (Logger.IsWarnEnabled())
                    Logger.Warn("PublishDMS non sarà eseguito. Guid non trovato nell'entità {0}", entity.ToString());
                return null;
            }
            string guid = guidElement.Value;
            var codDocumElement = entity.XPathSelectElement(string.Format("ENTITA/VALORI/{0}_{1}", "DocumentoTestataMG", "DocumMg36"));
            if (codDocumElement == null)
            {
                if (Logger.IsWarnEnabled())
                    Logger.Warn("PublishDMS non sarà eseguito. Codice documento non trovato nell'entità {0}", entity.ToString());
                return null;
            }
            string codDocum = codDocumElement.Value;

            // The action runs through the COM wrapper of the current server session; its raw
            // result is rewrapped as ISBUSActionResult to read ActionResult.
            var result = ComUtility
                            .TakeComWrapper(ServerSession.Current)
                            .ExecuteSBUSAction(
                    (int)SBUSActionId.CreateKnosMGDocumentoPdfFromMgDocumenti,
                    JObject.FromObject(new
                    {
                        GUID = guid,
                        ENTITA = 1,
                        CODDOC = codDocum
                    }).ToString());
            return JsonConvert.DeserializeObject<JObject>(COMWrapper.Wrap<ISBUSActionResult>(result).ActionResult);
        }

        protected override void AfterGetEntity(ref XDocument xml)
        {
            base.AfterGetEntity(ref xml);
            // An entity with an empty VALORI node is returned unchanged, so no lookup runs for it.
            if (!xml.XPathSelectElement("ENTITA/VALORI").HasElements)
                return;
            // Yields paths such as
            // "ENTITA/VALORI/DocumentoTestataMG_MasterRegistrazione_Utentecre" once a field suffix
            // is appended.
            var masterPrefix = string.Format("ENTITA/VALORI/{0}_{1}_", "DocumentoTestataMG", "MasterRegistrazione");
            
            //Descrittore Polyedro
            var codiceCreazione = xml.XPathSelectElement(masterPrefix + "Utentecre").Value;
            var codiceVariazione = xml.XPathSelectElement(masterPrefix + "Utentevar").Value;
            var codiceGrupCreazione = xml.XPathSelectElement(masterPrefix + "Gruppocre").Value;
            var codiceGrupVariazione = xml.XPathSelectElement(masterPrefix + "Gruppovar").Value;

            //Descrittore WFO
            var idUtenteUserSystemElementCreazione = xml.XPathSelectElement(string.Format("ENTITA/VALORI/{0}_IdUtenteCreazione", "DocumentoTestataMG"));
            var idUtentePolyedroElementCreazione = xml.XPathSelectElement(string.Format("ENTITA/VALORI/{0}_IdUtentePolyedroCreazione", "DocumentoTestataMG"));
            var userNameElementCreazione = xml.XPathSelectElement(string.Format("ENTITA/VALORI/{0}_UserNameUtenteCreazione", "DocumentoTestataMG"));

            var idUtenteUserSystemElementVariazione = xml.XPathSelectElement(string.Format("ENTITA/VALORI/{0}_IdUtenteVariazione", "DocumentoTestataMG"));
            var idUtentePolyedroElementVariazione = xml.XPathSelectElement(string.Format("ENTITA/VALORI/{0}_IdUtentePolyedroVariazione", "DocumentoTestataMG"));
            var usernameElementVariazione = xml.XPathSelectElement(string.Format("ENTITA/VALORI/{0}_UserNameUtenteVariazione", "DocumentoTestataMG"));

            // One connection and one command serve both lookups: first the creator's user and
            // group codes, then the last editor's. Each lookup fills its own set of three
            // elements.
            using (var wrapper = ServerSession.Current.ConnectionProvider.Wrap())
            {
                var cmd = wrapper.Connection.CreateCommand();
                // The user code and group code are passed as parameters rather than spliced into
                // the SQL text.
                cmd.CommandText = @"select FW07_ID, FW07_USERNAME, FW07_IDPOLYEDRO from FW07_APPUSER WHERE FW07_CODICE = @codiceUtente and FW07_CODICE_FW06 = @codiceGruppo";
                
                var codiceUtente = cmd.CreateParameter();
                codiceUtente.ParameterName = "@codiceUtente";
                codiceUtente.Value = codiceCreazione;
                cmd.Parameters.Add(codiceUtente);

                var codiceGruppo = cmd.CreateParameter();
                codiceGruppo.ParameterName = "@codiceGruppo";
                codiceGruppo.Value = codiceGrupCreazione;
                cmd.Parameters.Add(codiceGruppo);

                using (var reader = cmd.ExecuteReader())
                {
                    // Only the first matching row is used. With no row, the elements keep their
                    // existing values, and a NULL column leaves its element unchanged.
                    if (reader.Read())
                    {
                        if(!reader.IsDBNull(0))
                            idUtenteUserSystemElementCreazione.Value = reader.GetValue(0).ToString();
                        if (!reader.IsDBNull(1))
                            userNameElementCreazione.Value = reader.GetValue(1).ToString();
                        if (!reader.IsDBNull(2))
                            idUtentePolyedroElementCreazione.Value = reader.GetValue(2).ToString();
                    }
                }

                // Clearing is required because the second lookup reuses the same parameter names;
                // adding them again without clearing would leave duplicates on the command.
                cmd.Parameters.Clear();
                codiceUtente = cmd.CreateParameter();
                codiceUtente.ParameterName = "@codiceUtente";
                codiceUtente.Value = codiceVariazione;
                cmd.Parameters.Add(codiceUtente);

                codiceGruppo = cmd.CreateParameter();
                codiceGruppo.ParameterName = "@codiceGruppo";
                codiceGruppo.Value = codiceGrupVariazione;
                cmd.Parameters.Add(codiceGruppo);
                using (var reader = cmd.ExecuteReader())
                {
                    if (reader.Read())
                    {
                        if (!reader.IsDBNull(0))
                            idUtenteUserSystemElementVariazione.Value = reader.GetValue(0).ToString();
                        if (!reader.IsDBNull(1))
                            usernameElementVariazione.Value = reader.GetValue(1).ToString();
                        if (!reader.IsDBNull(2))
                            idUtentePolyedroElementVariazione.Value = reader.GetValue(2).ToString();
                    }
                }
            }
        }

        /// <summary>
        /// Reads the document by the same company and NumReg key as HandleAggiorna. It then fetches
        /// the WFO states available for its descriptor and Tipodoc, and sets the first state of the
        /// wanted type on the document's default flow, keyed by its Do11Guid. Returns false when no
        /// states exist, throws when none has the wanted type, and otherwise returns what
        /// SetFlussoStato returns.
        /// </summary>
        private bool ApprovaRifiuta(XDocument xml, bool isApprovazione)
        {
            // recupero la chiave della mia entity
            var numReg = xml.XPathSelectElement("ENTITA/CHIAVE/DocumentoTestataMG_NumReg").Value;
            var ditta = FrameworkServices.Session.UserConfiguration.CompanyCode;

            var documentiBiz = new BizFactory().CreateBiz<IDocumentoTestataMGBiz>();

            var key = new DocumentoTestataMG.DocumentoTestataMGKey
            {
                Ditta = decimal.Parse(ditta),
                NumReg = numReg
            };
            var entity = documentiBiz.Read(key);

            var conv = new StatoManagerWFO();
            var stati = conv.GetAllAvailableWFOStructureStates("something",entity.CurrentEntityDescriptor, entity.Tipodoc.Value);
            if (stati.Count == 0)
            {
                return false;
            }
            // Approval looks for IndTipoStato 2 and rejection for 3; for example, isApprovazione
            // false searches for 3.
            var indTipoStato = isApprovazione ? 2 : 3;
            // Cast throws InvalidCastException if any returned state is not a RangeValueState;
            // FirstOrDefault gives null when none matches, which the next check turns into an
            // exception.
            var newState = stati.Cast<RangeValueState>().FirstOrDefault(r => r.IndTipoStato == indTipoStato);
            if (newState == null)
                throw new ArgumentException(string.Format("Non è stato trovato alcun stato {0} per l'entità con chiave {1}", isApprovazione ? " 'Approvazione'" : "'NON Approvazione'", entity.CurrentKey.ToString()));

            short flusso = conv.GetDefaultFlussoFromDoc(entity);
            // The state Code is text and is parsed to a short, so "12" becomes 12; non-numeric
            // codes throw FormatException.
            return conv.SetFlussoStato(short.Parse(newState.Code), flusso, entity.Do11Guid.ToString());

        }
    }
}
