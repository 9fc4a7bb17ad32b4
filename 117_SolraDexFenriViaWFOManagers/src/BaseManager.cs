/*
 * Base for entity managers. Each read method resolves a query descriptor by entity name and parses
 * optional JSON conversion settings from it. A structure or data converter then turns it into an
 * XDocument, and a virtual hook gets the chance to change the result. Subclasses supply only
 * EntityName and RootEntityName and may override the hooks, the event and service lists, or the
 * list filter. Session properties read through to FrameworkServices on every access, so the
 * manager holds no session state of its own.
 */
using System;
using System.Collections.Generic;
using System.Xml.Linq;
using SolraDex.FenriVia.WFO.Converters;
using SolraDex.FenriVia.WFO.Common;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Query;
using SolraDex.AlyCE.Query.Descriptor;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.Services;
using Newtonsoft.Json;
using SolraDex.AlyCE.DomainModel.Reporting;
using SolraDex.AlyCE.Shared.Contracts.DomainModel;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Protocol.Context;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.Shared.Contracts;
using SolraDex.AlyCE.Shared.Contracts.Configurations;
using SolraDex.AlyCE.Shared.Diagnostics;

namespace SolraDex.FenriVia.WFO.Managers
{
    public abstract class BaseManager : IManager, IWithTransactionManagement, ISessionDataProvider
    {
        /// <summary>
        /// Value that Classification returns unless a subclass overrides it.
        /// </summary>
        private const string DefaultClassification = "ClassificazioneBase";

        /// <summary>
        /// Shared by every manager type. Debug calls are wrapped in IsDebugEnabled so their format
        /// arguments are only built when debug output is on.
        /// </summary>
        protected static readonly ILogManager Logger = FrameworkServices.Logger;

        #region Public Properties

        public abstract string EntityName { get; }
        public abstract string RootEntityName { get; }
        public virtual string Classification
        {
            get
            {
                return DefaultClassification;

            }
        }

        /// <summary>
        /// The base ignores the parameters and always answers false. A subclass that needs COM
        /// support must override this.
        /// </summary>
        public virtual bool ComSupportRequired(IDictionary<string,string> @params)
        {
            return false;
        }
        #endregion

        #region Ovverridable Methods

        /// <summary>
        /// Metodo per il recupero della query descriptor
        /// </summary>
        protected QueryDescriptor GetQueryDescriptor(string entityName)
        {
            // An empty string is rejected like null, also with ArgumentNullException.
            if (string.IsNullOrEmpty(entityName))
            {
                throw new ArgumentNullException("entityName");
            }
            if (Logger.IsDebugEnabled())
            {
                Logger.Debug("Start GetQueryDescriptor for entity: {0}", entityName);
            }
            // Two-step lookup: the entity name yields a query item, and its Id is then passed to
            // QueryManager for the full QueryDescriptor.
            IQueryDescriptorItemDescriptor queryItem = DescriptorProvider.Instance.GetQuery(entityName);
            // An entity name with no registered query fails here with InvalidOperationException.
            // This happens before QueryManager is asked.
            if (queryItem == null)
            {
                throw new InvalidOperationException (string.Format("GetFirstQuery 'null' for '{0}'", entityName));
            }
            //recuperiamo la query descriptor
            var outQuery = QueryManager.Instance.GetQueryDescriptor(queryItem.Id);
            if (Logger.IsDebugEnabled())
            {
                Logger.Debug("End GetQueryDescriptor for entity: {0}", entityName);
            }
            return outQuery;
        }

        /// <summary>
        /// recupero struttura entity
        /// </summary>
        public XDocument GetEntityStructure()
        {
            if (Logger.IsDebugEnabled())
            {
                Logger.Debug("Start GetEntityStructure {0}", GetType().Name);
            }
            // Uses the subclass's EntityName, so the structure always belongs to the manager's own
            // entity.
            var query = GetQueryDescriptor(EntityName);
            var converter = new QueryDescriptorToEntityWFOStructureConverter();
            // Gives null when the descriptor has no UserData, and the converter then receives null
            // settings.
            var convertionInformations = CreateEntityWFOConversionInformations(query);
            var outQuery = converter.ConvertToStructure(query,convertionInformations);
            if (Logger.IsDebugEnabled())
            {
                Logger.Debug("End GetEntityStructure {0}", GetType().Name);
            }
            // Runs after the end log, and by ref, so an override can edit or replace the document
            // that is returned.
            AfterGetEntityStructure(ref outQuery);
            return outQuery;
        }
        /// <summary>
        /// metodo extensibility di aggiunta custom fields alla struttura dei dati
        /// </summary>
        protected virtual void AfterGetEntityStructure(ref XDocument xml)
        {

        }
        /// <summary>
        /// caricamento entità
        /// </summary>
        public XDocument GetEntity(BaseKey key)
        {
            if (Logger.IsDebugEnabled())
            {
                Logger.Debug("Start GetEntity {0} with key {1}", GetType().Name, key.ToString());
            }
            var query = GetQueryDescriptor(EntityName);
            var converter = new QueryDescriptorToEntityWFODataConverter();
            var convertionInformations = CreateEntityWFOConversionInformations(query);
            // Same descriptor and settings path as GetEntityStructure, but the data converter also
            // takes the key to load a single record.
            var outQuery = converter.ConvertToData(query, key, convertionInformations);
            if (Logger.IsDebugEnabled())
            {
                Logger.Debug("End GetEntity {0} with key {1}", GetType().Name, key.ToString());
            }
            // Runs by ref as the last step, so whatever document the override leaves is what the
            // caller gets.
            AfterGetEntity(ref outQuery);
            return outQuery;
        }
        /// <summary>
        /// e extensibility per dettagli entità
        /// </summary>
        protected virtual void AfterGetEntity(ref XDocument xml)
        {

        }

        /// <summary>
        /// Unlike the other readers, this one uses the entityName argument rather than EntityName.
        /// parentKey and attributeName reach only ApplyEntityListFilters, while filter and paging
        /// go straight to the converter. No conversion settings are read and no after-hook runs.
        /// </summary>
        public XDocument GetEntityList(BaseKey parentKey, string attributeName, string entityName,string filter = null, int pageNum = 0, int pageSize = 0)
        {
            if (Logger.IsDebugEnabled())
            {
                Logger.Debug("Start GetEntityList {0}", entityName);
            }
            var query = GetQueryDescriptor(entityName);
            // Runs before conversion so that an override can narrow or replace the query by ref.
            // The base leaves it unchanged.
            ApplyEntityListFilters(ref query,parentKey, attributeName,entityName);
            var converter = new QueryDescriptorToEntityWFODataConverter();
            var entity = converter.ConvertToDataList(query, entityName, filter, pageNum, pageSize);
            if (Logger.IsDebugEnabled())
            {
                Logger.Debug("End GetEntityList {0}", entityName);
            }
            return entity;
        }

        protected virtual void ApplyEntityListFilters(ref QueryDescriptor query , BaseKey parentKey, string attributeName, string entityName) {

        }


        /// <summary>
        /// Same steps as GetEntityStructure, but it returns only the named attribute's part and
        /// skips AfterGetEntityStructure.
        /// </summary>
        public XDocument GetAttributeStructure(string attributeName)
        {
            if (Logger.IsDebugEnabled())
            {
                Logger.Debug("Entity {0} GetAttributeStructure {1}", EntityName, attributeName);
            }
            var query = GetQueryDescriptor(EntityName);
            var converter = new QueryDescriptorToEntityWFOStructureConverter();
            var convertionInformations = CreateEntityWFOConversionInformations(query);
            return converter.GetAttributeStructure(query, convertionInformations, attributeName);
        }
        /// <summary>
        /// Null or empty UserData gives null. Otherwise the JSON is deserialized with Newtonsoft,
        /// so "{}" gives an instance with default values and malformed JSON throws from
        /// JsonConvert.
        /// </summary>
        private EntityWFOConvertionInformations CreateEntityWFOConversionInformations(QueryDescriptor query)
        {
            EntityWFOConvertionInformations convertionInformations = null;
            if (!string.IsNullOrEmpty(query.UserData))
            {
                convertionInformations = JsonConvert.DeserializeObject<EntityWFOConvertionInformations>(query.UserData);
            }

            return convertionInformations;
        }

        #endregion

        #region IManger Members

        /// <summary>
        /// Lista degli eventi che un manager deve gestire
        /// </summary>
        public virtual IEnumerable<ApplicationEvent> GetApplicationEvents()
        {
            // A new empty list on each call, so a manager handles no events unless it overrides
            // this.
            return new List<ApplicationEvent>();
        }

        /// <summary>
        /// Always throws NotImplementedException naming the manager type and the event. A subclass
        /// that lists events in GetApplicationEvents must override this.
        /// </summary>
        public virtual void HandleEvent(string eventName, XDocument entity, string jsonModifiedProperties, string azione, IDictionary<string, object> actionParams)
        {
            throw new NotImplementedException(string.Format("Il manager {0} non supporta l'evento {1}",GetType().Name,eventName));
        }

        public virtual IEnumerable<ApplicationService> GetApplicationServices()
        {
            // A new empty list on each call, so by default the manager exposes no services.
            return new List<ApplicationService>();
        }

        #endregion

        #region IWithTransactionManagement Members

        /// <summary>
        /// Explicit interface auto-property: it is reachable only through an
        /// IWithTransactionManagement reference, and it starts as null.
        /// </summary>
        bool? IWithTransactionManagement.CheckExternalTransaction { get; set; }

        #endregion

        #region ISessionDataProvider Members

        /// <summary>
        /// Read from FrameworkServices on each access, nothing is cached, so the value follows the
        /// current framework session.
        /// </summary>
        public ISession Session
        {
            get { return FrameworkServices.Session; }
        }

        /// <summary>
        /// This and the properties below all forward to FrameworkServices.SessionData at the moment
        /// of the call.
        /// </summary>
        public IUserAccount UserAccount
        {
            get { return FrameworkServices.SessionData.UserAccount; }
        }

        public int IdAziendaCorrente
        {
            get { return FrameworkServices.SessionData.IdAziendaCorrente; }
        }

        public IAziendaContract AziendaCorrente
        {
            get { return FrameworkServices.SessionData.AziendaCorrente; }
        }

        public IGruppoPDCContract GruppoPianoDeiConti
        {
            get { return FrameworkServices.SessionData.GruppoPianoDeiConti; }
        }

        public IParametroMagazzinoContract ParametriMagazzino
        {
            get { return FrameworkServices.SessionData.ParametriMagazzino; }
        }

        public IEnumerable<IConfigArticoloContract> ConfigurazioniArticolo
        {
            get { return FrameworkServices.SessionData.ConfigurazioniArticolo; }
        }

        public IEnumerable<IConfigVarianteContract> ConfigurazioniVariante
        {
            get { return FrameworkServices.SessionData.ConfigurazioniVariante; }
        }

        public ISessionStorage Storage
        {
            get { return FrameworkServices.SessionData.Storage; }
        }

        #endregion
    }
}
