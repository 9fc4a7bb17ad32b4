/*
 * Shared base for managers of one root record type; subclasses tell them apart only through the
 * TipoCF and TipoKnos values they supply. HandleAggiorna reads the stored record by company code,
 * code and TipoCF, applies JSON property changes and state requests, then publishes or throws. Two
 * executable services are advertised and dispatched in HandleEsegui. The state service builds a
 * one-property change, reuses HandleAggiorna, rereads the entity and saves a response with the
 * resulting state. The DMS service sends the record's Guid and TipoKnos through a COM SBUS action
 * and saves the returned identifier, or the error text, as the response.
 */
namespace SolraDex.FenriVia.WFO.Managers
{
    using System;
    using System.Collections.Generic;
    using System.Linq;
    using System.Xml.Linq;
    using System.Xml.XPath;

    using Newtonsoft.Json;
    using Newtonsoft.Json.Linq;

    using SolraDex.Alyante.MG_TabelleModulo;
    using SolraDex.FenriVia.WFO.Common;
    using System.Web;
    using SolraDex.FenriVia.WFO.Converters;

    

    /// <summary>
    /// The base cli for manager.
    /// </summary>
    public abstract class BaseCliForManager : BaseWithEventsManager
    {
        #region Constants

        /// <summary>
        /// The manager root entity name.
        /// </summary>
        private const string ManagerRootEntityName = "ClienteFornitoreMG";

        /// <summary>
        /// The service for set stato.
        /// </summary>
        private const string ServiceSetStato = "setstato";

        /// <summary>
        /// The service for publish dms.
        /// </summary>
        private const string ServicePublishDMS = "pubblicadms";

        /// <summary>
        /// The SBUS action that publishes to the dms.
        /// </summary>
        private const int SbusActionPublishDMS = 15;

        #endregion

        /// <summary>
        /// The xpath cliente codice.
        /// </summary>
        private string XpathClienteCodice = string.Format("ENTITA/CHIAVE/{0}_{1}", ManagerRootEntityName, "CliFor");

        /// <summary>
        /// The alias stato COGuid.
        /// </summary>
        private string AliasStatoCOGuid = string.Format("{0}_{1}_{2}", ManagerRootEntityName, "StatoAttualeCO", "Guid");

        #region Properties

        /// <summary>
        /// Gets the manager name.
        /// </summary>
        public abstract string ManagerName { get; }

        /// <summary>
        /// Gets the tipo cliente/fornitore.
        /// </summary>
        public abstract decimal TipoCF { get; }

        /// <summary>
        /// Gets the tipo knos.
        /// </summary>
        public abstract int TipoKnos { get; }

        /// <summary>
        /// The root entity name.
        /// </summary>
        public override string RootEntityName
        {
            get { return ManagerRootEntityName; }
        }

        #endregion

        #region Base Class Event Handlers

        /// <summary>
        /// The handle aggiorna.
        /// </summary>
        /// <param name="entity">
        /// The entity.
        /// </param>
        /// <param name="jsonModifiedProperties">
        /// The json modified properties.
        /// </param>
        /// <exception cref="ArgumentException">
        /// invalid argument
        /// </exception>
        protected override void HandleAggiorna(XDocument entity, string jsonModifiedProperties)
        {
            base.HandleAggiorna(entity, jsonModifiedProperties);

            var biz = new SolraDex.AlyCE.Biz.BizFactory().CreateBiz<IClienteFornitoreMGBiz>();
            // When the transaction-management interface on this manager holds a value, it is
            // copied to the biz object before any read or publish. Without a value the biz
            // object's own setting is left as is.
            if (((SolraDex.AlyCE.Biz.IWithTransactionManagement)this).CheckExternalTransaction.HasValue)
            {
                biz.CheckExternalTransaction = ((SolraDex.AlyCE.Biz.IWithTransactionManagement)this).CheckExternalTransaction;
            }

            // A payload such as {"ClienteFornitoreMG_StatoAttualeCO_Guid":"A1"} becomes a
            // one-entry dictionary. Input that deserializes to null, such as the literal null, is
            // logged and rejected.
            var items = JsonConvert.DeserializeObject<IDictionary<String, String>>(jsonModifiedProperties);
            if (items == null)
            {
                string message = string.Format("Invalid JSON '{0}'", jsonModifiedProperties);
                if (Logger.IsErrorEnabled())
                {
                    Logger.Error(message);
                }
                
                throw new ArgumentException(message, "jsonModifiedProperties");
            }

            // The code is parsed with Convert.ToInt32, so "42" becomes 42. Non-numeric text throws
            // FormatException, and a missing key element throws on .Value.
            var clienteCodice = Convert.ToInt32(entity.XPathSelectElement(XpathClienteCodice).Value);
            var company = this.Session.UserConfiguration.CompanyCode;
            // TipoCF is 0 in ClienteWFOManager and 1 in FornitoreWFOManager. The same company and
            // code therefore form a different key in each subclass. SetStato builds this key again
            // in the same way.
            var key = new ClienteFornitoreMG.ClienteFornitoreMGKey { DittaCg18 = decimal.Parse(company), CliFor = clienteCodice, TipoCf = this.TipoCF };
            if (Logger.IsDebugEnabled())
            {
                Logger.Debug("Start reading entity with key {0}", key);
            }

            // A null read means no record has this key. It stops the update before any change is
            // applied or published.
            var entityToUpdate = biz.Read(key);
            if (entityToUpdate == null)
            {
                throw new ArgumentException(string.Format("Expected 'CliFor' with key='{0}' not found", key, "entity"));
            }

            // Only the state alias gets extra handling. Any other pair returned by
            // ApplyXmlChangesOnEntity is not processed further in this loop.
            foreach (var kvp in this.ApplyXmlChangesOnEntity(items, entityToUpdate))
            {
                if (string.Equals(AliasStatoCOGuid, kvp.Key))
                {
                    // The requested code is matched against the states available for this record.
                    // A match becomes the first state when none is set yet; otherwise it is passed
                    // to SetFlussoStato. With no match only a warning is logged, and the record is
                    // still published.
                    var availableStati = new SolraDex.AlyCE.Dal.StatoManager().GetAvailableStates(entityToUpdate);
                    var newStatus = availableStati.FirstOrDefault(s => s.Code.Equals(kvp.Value));
                    if (newStatus != null)
                    {
                        if (entityToUpdate.StatoAttualeCO == null)
                        {
                            entityToUpdate.InitializeStatoAttuale(newStatus);
                        }
                        else
                        {
                            entityToUpdate.StatoAttualeCO.SetFlussoStato(newStatus);
                        }
                    }
                    else
                    {
                        if (Logger.IsWarnEnabled())
                        {
                            Logger.Warn("E' stato richiesto l'avanzamento di stato per il Cliente/Fornitore {0}, ma lo stato da impostare {1} non è tra quelli disponibili!", entityToUpdate.CurrentKey, kvp.Value);
                        }
                    }
                }
            }

            // A failed publish logs a warning with the validation result and then throws, so the
            // caller can tell that the update was not saved.
            if (!biz.Publish(entityToUpdate))
            {
                if (Logger.IsWarnEnabled())
                {
                    Logger.Warn("Pubblicazione entità Cliente/Fornitore con chiave {0} non riuscita! Cliente/Fornitore valido: {1}", entityToUpdate.CurrentKey, entityToUpdate.Validate());
                }

                throw new InvalidOperationException(string.Format("Pubblicazione entità Cliente/Fornitore con chiave {0} non riuscita!", entityToUpdate.CurrentKey));
            }
        }

        /// <summary>
        /// Gets application services does manager handle.
        /// </summary>
        /// <returns>Enumerable with available services for this manager.</returns>
        public override IEnumerable<ApplicationService> GetApplicationServices()
        {
            // Two services are listed. setstato is registered under ManagerName and takes a
            // required idstato input. pubblicadms is registered under EntityName, takes no input
            // and returns idknos. In both subclasses shown, the two names are equal.
            var retVal = new List<ApplicationService>();

            var inputParametersSetStato = new List<ServiceParameter> { new ServiceParameter("idstato", "string", true)
        };
            var outputParametersSetStato = new List<ServiceParameter>
        {
            new ServiceParameter("idstatoupdated", "string", false)
        };
            // The route lowercases the manager name, so ClienteWFO gives
            // "clientewfo/esegui/setstato".
            retVal.Add(new ApplicationService(
                    ServiceSetStato,
                    this.ManagerName,
                    string.Format("{0}/esegui/{1}", ManagerName.ToLower(), ServiceSetStato),
                    true,
                    true,
                    inputParametersSetStato,
                    outputParametersSetStato));

            var outputParametersDMS = new List<ServiceParameter> { new ServiceParameter("idknos", "string", false) };

            // This entry differs from setstato in its second flag argument and has no input
            // parameters. For FornitoreWFO the route is "fornitorewfo/esegui/pubblicadms".
            retVal.Add(new ApplicationService(
                    ServicePublishDMS,
                    EntityName,
                    string.Format("{0}/esegui/{1}", EntityName.ToLower(), ServicePublishDMS),
                    true,
                    false,
                    null,
                    outputParametersDMS));
            return retVal;
        }

        #endregion

        #region Methods Overrides

        /// <summary>
        /// The handle esegui.
        /// </summary>
        /// <param name="azione">
        /// The azione.
        /// </param>
        /// <param name="entity">
        /// The entity.
        /// </param>
        /// <param name="actionParams">
        /// The action params.
        /// </param>
        protected override void HandleEsegui(string azione, XDocument entity, IDictionary<string, object> actionParams)
        {
            // Base handling runs first. The switch then matches the action name exactly against
            // the two service constants.
            base.HandleEsegui(azione, entity, actionParams);

            switch (azione)
            {
                case ServiceSetStato:
                    // A missing idstato is logged and raises ArgumentException before any read or
                    // write. A present but null value fails later in SetStato, when ToString is
                    // called on it.
                    if (!actionParams.ContainsKey("idstato"))
                    {
                        if (Logger.IsErrorEnabled())
                        {
                            Logger.Error("Impossibile eseguire l'azione {0}! Nessun parametro idstato trovato!", ServiceSetStato);
                        }

                        throw new ArgumentException("idstato");
                    }

                    SetStato(entity, actionParams);
                    break;
                case ServicePublishDMS:
                    // PublishDMS returns null when the entity has no Guid; that case is saved as
                    // a failure with an empty identifier.
                    var jsonResult = PublishDMS(entity);
                    // A null result, from a missing Guid, leaves idknos null and errorMsg empty.
                    var idknos = jsonResult != null ? jsonResult.Value<string>("IDKNOS") : null;
                    var errorMsg = string.Empty;
                    // Success means a non-empty IDKNOS other than "-1". For
                    // {"IDKNOS":"-1","ERR":"x"}, errorMsg becomes "x". For {"IDKNOS":"123"},
                    // errorMsg stays empty.
                    if (string.IsNullOrEmpty(idknos) || idknos.Equals("-1"))
                    {
                        errorMsg = jsonResult != null ? jsonResult.Value<string>("ERR") : string.Empty;
                    }
                    
                    // The response JSON is built by string formatting: the identifier and error
                    // text are escaped as JSON string content, while the entity XML is HTML encoded
                    // inside a CDATA marker.
                    this.SaveResponse(
                        entity: entity,
                        actionName: azione,
                        serializedData: string.Format("{{\"servicename\":\"{0}\", \"idknos\": \"{1}\", \"xmlEntita\":\"<![CDATA[{2}]]>\", \"errorMessage\": \"{3}\"}}", ServicePublishDMS, HttpUtility.JavaScriptStringEncode(idknos), HttpUtility.HtmlEncode(entity.ToStringWithDeclaration()), HttpUtility.JavaScriptStringEncode(errorMsg)));
                    break;
                default:
                    // Unknown actions are only logged. No response is saved for them.
                    if (Logger.IsWarnEnabled())
                    {
                        Logger.Warn("HandleEsegui entity: {0}, action: {1} ignored. This actions is unsupported!", this.ManagerName, azione);
                    }
                    
                    break;
            }
        }

        #endregion

        #region Methods

        /// <summary>
        /// The publish dms.
        /// </summary>
        /// <param name="entity">
        /// The entity.
        /// </param>
        /// <returns>
        /// The <see cref="JObject"/> response of dms action.
        /// </returns>
        private JObject PublishDMS(XDocument entity)
        {
            // The Guid is read from ENTITA/VALORI/ClienteFornitoreMG_Guid. Without it, no COM call
            // is made.
            var guidElement = entity.XPathSelectElement(string.Format("ENTITA/VALORI/{0}_{1}", ManagerRootEntityName, "Guid"));
            if (guidElement == null)
            {
                if (Logger.IsWarnEnabled())
                {
                    Logger.Warn("PublishDMS non sarà eseguito. Guid non trovato nell'entità {0}", entity);
                }

                return null;
            }

            var guid = guidElement.Value;

            // The COM wrapper is taken for the current server session. The SBUS action below runs
            // through it.
            var comWrapper = AlyCE.Interop.ComUtility.TakeComWrapper(AlyCE.Common.Authentication.ServerSession.Current);

            var comParameters = new JObject();

            // The payload is the record's Guid plus TipoKnos. For ClienteWFOManager this gives
            // {"GUID":"…","ENTITA":3}.
            comParameters.Add("GUID", guid);
            comParameters.Add("ENTITA", this.TipoKnos);

            // The action number comes from SbusActionPublishDMS, and the parameters are passed as
            // JSON text. The returned object is wrapped as an action result, and its ActionResult
            // text is parsed into the returned JObject.
            var comResult = comWrapper.ExecuteSBUSAction(SbusActionPublishDMS, comParameters.ToString());
            var actionResult = AlyCE.Interop.COMWrapper.Wrap<AlyCE.Interop.ISBUSActionResult>(comResult);

            return JsonConvert.DeserializeObject<JObject>(actionResult.ActionResult);
        }

        /// <summary>
        /// The set stato.
        /// </summary>
        /// <param name="entity">
        /// The entity.
        /// </param>
        /// <param name="actionParams">
        /// The action params.
        /// </param>
        private void SetStato(XDocument entity, IDictionary<string, object> actionParams)
        {
            // Whatever type the caller passed is turned into text with ToString.
            var idstato = actionParams["idstato"].ToString();

            // For idstato "A1" this yields {"ClienteFornitoreMG_StatoAttualeCO_Guid" : "A1"}.
            // JavaScriptStringEncode escapes quotes in the value, so they cannot break the JSON.
            var jsonModifiedProperties = string.Format("{{\"{1}\" : \"{0}\"}}", HttpUtility.JavaScriptStringEncode(idstato), AliasStatoCOGuid);
            // Called through the virtual method, so any override in a subclass runs too. If the
            // state is not available, or publishing fails, an exception leaves here and no
            // response is saved.
            this.HandleAggiorna(entity, jsonModifiedProperties);

            var clienteCodice = Convert.ToInt32(entity.XPathSelectElement(XpathClienteCodice).Value);
            var company = this.Session.UserConfiguration.CompanyCode;
            var key = new ClienteFornitoreMG.ClienteFornitoreMGKey { DittaCg18 = decimal.Parse(company), CliFor = clienteCodice, TipoCf = this.TipoCF };


            // The parameter is replaced with a fresh read of the stored record. The response then
            // shows the state as saved after publishing, not the document that was passed in.
            entity = this.GetEntity(key);

            // The resulting state is taken from the "selected" attribute of the state element in
            // the reread document. Both the element and the attribute must be present.
            var newLocalStatus = entity.XPathSelectElement(string.Format("ENTITA/VALORI/{0}", AliasStatoCOGuid)).Attribute("selected").Value;

            // The response holds the service name, the escaped resulting state and the
            // HTML-encoded entity XML inside a CDATA marker. This matches the layout of the DMS
            // response.
            SaveResponse(
                entity: entity,
                actionName: ServiceSetStato,
                serializedData: string.Format("{{\"servicename\":\"{0}\", \"idstatoupdated\": \"{1}\", \"xmlEntita\":\"<![CDATA[{2}]]>\"}}", ServiceSetStato, HttpUtility.JavaScriptStringEncode(newLocalStatus), HttpUtility.HtmlEncode(entity.ToStringWithDeclaration())));
        }
        #endregion
    }
}
