using System;
using System.Collections.Generic;
using System.Text;
using System.Xml.Linq;
using SolraDex.FenriVia.WFO.Common;
using SolraDex.FenriVia.WFO.Converters;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared.Diagnostics;

namespace SolraDex.FenriVia.WFO.Managers
{
    /// <summary>
    /// Classe manager di eventi senza entity
    /// </summary>
    public sealed class NoEntityServiceManager : IManager, IWithTransactionManagement
    {
        #region Costanti private

        /// <summary>
        /// The logger is shared by all instances and is fetched from the framework once, when the
        /// type is first used.
        /// </summary>
        private static readonly ILogManager Logger = FrameworkServices.Logger;

        #endregion

        #region Costanti

        /// <summary>
        /// Nome del manager
        /// </summary>
        public const string ManagerName = "noentity";

        /// <summary>
        /// Costante per l'azione di setStato del workflow
        /// </summary>
        private const string ServiceSetStato = "setstato";

        #endregion

        #region Public methods
        /// <summary>
        /// Viene restituito un elenco di servizi WFO esposti dal manager corrente
        /// </summary>
        /// <returns>Lista di servizi WFO</returns>
        public IEnumerable<ApplicationService> GetApplicationServices()
        {
            var services = new List<ApplicationService>();
            // The service path is built from the constants, for example
            // "noentity/esegui/setstato", and it is the same path HandleEvent serves through
            // "esegui".
            var setStatoService = new ApplicationService(
                                     ServiceSetStato,
                                     EntityName, 
                                     ManagerName + "/esegui/" + ServiceSetStato,
                                     true,
                                     false,
                                     new List<ServiceParameter>
                                        {
                                            new ServiceParameter("idstato", "string", true),
                                            new ServiceParameter("idflusso", "string", true),
                                            new ServiceParameter("guid", "string", true),
                                        });

            services.Add(setStatoService);
            return services;
        }

        /// <summary>
        /// Ottiene il nome dell'entità gestita dal manager.
        /// </summary>
        /// <value>La stringa che contiene il nome dell'entità.</value>
        public string EntityName
        {
            // EntityName, RootEntityName and Classification all return the manager name, because
            // there is no real entity behind this manager.
            get
            {
                return ManagerName;
            }
        }

        /// <summary>
        /// Ottiene il nome dell'entity radice tra quelle gestite dal manager.
        /// </summary>
        /// <value>La stringa che contiene il nome dell'entità.</value>
        public string RootEntityName
        {
            get
            {
                return ManagerName;
            }
        }

        /// <summary>
        /// Ottiene la classificazione dell'entity associata al manager.
        /// </summary>
        public string Classification
        {
            get
            {
                return ManagerName;
            }
        }

        /// <summary>
        /// Determina se le chiamate per questo manager devono effettuare il login con CO o meno
        /// </summary>
        /// <param name="params"></param>
        /// <returns></returns>
        public bool ComSupportRequired(IDictionary<string, string> @params)
        {
            // This manager never needs a CO login, whatever parameters are passed.
            return false;
        }

        /// <summary>
        /// Viene restituito un documento xml che rappresenta l'entità gestita dal manager.
        /// </summary>
        public XDocument GetEntityStructure()
        {
            // Structure and entity queries are not supported here; only the "esegui" event does
            // any work.
            throw new NotImplementedException();
        }

        /// <summary>
        /// Viene restituito un documento xml che rappresenta l'entità gestita dal manager.
        /// </summary>
        /// <param name="key">La chiave con cui individuare l'entità.</param>
        public XDocument GetEntity(BaseKey key)
        {
            throw new NotImplementedException();
        }

        /// <summary>
        /// Viene restituito un documento xml che rappresenta un elenco di entità gestite dal manager.
        /// </summary>
        /// <param name="parentKey">La chiave dell'entità padre.</param>
        /// <param name="attributeName">Il nome dell'attributo della relazione, se null viene restituito un elenco di entità root.</param>
        /// <param name="entityName">The entity name.</param>
        /// <param name="filter">The filter.</param>
        /// <param name="pageNum">The page number.</param>
        /// <param name="pageSize">Size of the page.</param>
        public XDocument GetEntityList(BaseKey parentKey, string attributeName, string entityName, string filter = null, int pageNum = 0, int pageSize = 0)
        {
            throw new NotImplementedException();
        }

        /// <summary>
        /// Viene restituito un documento xml che rappresenta l'entità gestita dal manager.
        /// </summary>
        /// <param name="attributeName">Il nome dell'attributo di cui si vuole recuperare la struttura</param>
        public XDocument GetAttributeStructure(string attributeName)
        {
            throw new NotImplementedException();
        }

        /// <summary>
        /// Gets the application events.
        /// </summary>
        /// <returns></returns>
        public IEnumerable<ApplicationEvent> GetApplicationEvents()
        {
            //// Elenco di eventi gestiti -- nessuno
            return new List<ApplicationEvent>();
        }

        /// <summary>
        /// Handles the event.
        /// </summary>
        /// <param name="eventName">Name of the event.</param>
        /// <param name="entity">The entity.</param>
        /// <param name="jsonModifiedProperties">The json modified properties.</param>
        /// <param name="azione">Azione con la quale viene catturato l'evento Gestionale.</param>
        /// <param name="actionParams">I parametri da passare al metodo di Esegui</param>
        /// <exception cref="System.NotImplementedException">When the event is not supported.</exception>
        public void HandleEvent(string eventName, XDocument entity, string jsonModifiedProperties, string azione, IDictionary<string, object> actionParams)
        {
            // Every event other than "esegui" throws, which matches the empty list returned by
            // GetApplicationEvents.
            if (eventName == "esegui")
            {
                HandleEsegui(azione, actionParams);
            }
            else
            {
                throw new NotImplementedException(string.Format("Il manager {0} non supporta l'evento {1}", GetType().Name, eventName));
            }
        }

        /// <summary>
        /// Gets or sets a value indicating whether [check external transaction].
        /// </summary>
        /// <value>
        /// <c>true</c> if [check external transaction]; otherwise, <c>false</c>.
        /// </value>
        bool? IWithTransactionManagement.CheckExternalTransaction { get; set; }

        #endregion

        #region Events Handling

        /// <summary>
        /// Handles the una azione esterna custom da esegure.
        /// </summary>
        /// <param name="azione">The azione.</param>
        /// <param name="actionParams">The action params.</param>
        /// <exception cref="System.ArgumentException">idstato, idflusso</exception>
        private void HandleEsegui(string azione, IDictionary<string, object> actionParams)
        {
            if (Logger.IsDebugEnabled())
            {
                var paramList = new StringBuilder();
                if (actionParams != null)
                {
                    foreach (var param in actionParams)
                    {
                        paramList.Append(string.Format("{0}: {1}, ", param.Key, param.Value));
                    }
                }

                Logger.Debug("HandleEsegui azione {0} parametri {1}", azione, paramList.ToString());
            }

            // The action name is compared exactly and is case-sensitive; any other action is only
            // logged as a warning and otherwise ignored.
            if (azione == ServiceSetStato)
            {
                // Only idstato is checked for presence, so a missing idflusso or guid throws
                // KeyNotFoundException from the indexer, and null actionParams throws
                // NullReferenceException.
                if (!actionParams.ContainsKey("idstato"))
                {
                    Logger.Error("Impossibile eseguire l'azione {0}! Nessun parametro idstato trovato!", ServiceSetStato);
                    throw new ArgumentException("idstato");
                }

                int idStato;
                // Both ids must be integer strings in the current culture, for example "12"; any
                // other value throws ArgumentException that includes the bad value.
                if (!int.TryParse(actionParams["idstato"].ToString(), out idStato))
                {
                    throw new ArgumentException(string.Format("Set stato: parametro idstato non è parsabile come intero, il suo valore è: {0}", actionParams["idstato"].ToString()));
                }

                int idFlusso;
                if (!int.TryParse(actionParams["idflusso"].ToString(), out idFlusso))
                {
                    throw new ArgumentException(string.Format("Set stato: parametro idflusso non è parsabile come intero, il suo valore è: {0}", actionParams["idflusso"].ToString()));
                }

                var guid = actionParams["guid"].ToString();

                StatoManagerWFO statoConverter = new StatoManagerWFO();
                // A false result is logged as a warning and then thrown as ArgumentException, so the
                // caller can tell that the state change failed.
                bool success = statoConverter.SetFlussoStato(idStato, idFlusso, guid);

                if (success)
                {
                    if (Logger.IsDebugEnabled())
                    {
                        Logger.Debug("Set stato completata correttamente!");
                    }
                }
                else
                {
                    if (Logger.IsWarnEnabled())
                    {
                        Logger.Warn("Set stato non completata ☻");
                    }

                    throw new ArgumentException(string.Format("Set stato non completata per idstato {0} e idflusso {1}", idStato, idFlusso));
                }
                
            }
            else if (Logger.IsWarnEnabled())
            {
                Logger.Warn("HandleEsegui entity: {0}, action: {1} ignored. This actions is unsupported!", EntityName, azione);
            }
        }

        #endregion
    }
}
