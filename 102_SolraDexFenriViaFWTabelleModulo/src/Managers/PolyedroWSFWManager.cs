/*
 * Manages the Polyedro integration resource, adding custom operations on top of the generic
 * BaseManager. Each operation builds a fresh BizFactory and gets one of two dependencies.
 * IPolyedroWSFWBiz handles reading and publishing the base configuration. IPolyedroService handles
 * menu publishing, company listing and join/unjoin. Operations that return PolyedroOperationResult
 * then take the messages from the session MessageBag, so messages raised during the call go into
 * the response and decide its status. Every path back to the client blanks passwords:
 * MapDTOImplementation for entity reads, and the private MapDTO for the base configuration.
 */
using System;
using System.Collections.Generic;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Common.Messages;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Services.Common.Exceptions;
using SolraDex.AlyCE.Services.Managers;
using SolraDex.Alyante.FW_TabelleModulo;
using SolraDex.Alyante.FW_TabelleModulo.Messages;
using SolraDex.FenriVia.FW_TabelleModulo.DTO;

namespace SolraDex.FenriVia.FW_TabelleModulo.Managers
{
    public class PolyedroWSFWManager : BaseManager<PolyedroWSFWDTO>
    {
        /// <summary>
        /// This is a constant so other code in the assembly can use the same root entity name that
        /// RootEntityName returns.
        /// </summary>
        internal const string ManagerRootEntityName = "PolyedroWSFW";

        public override string ResourceName => "polyedroservice";

        public override string RootEntityName => ManagerRootEntityName;

        protected override PolyedroWSFWDTO MapDTOImplementation(BaseEntity entity)
        {
            var dto = base.MapDTOImplementation(entity);

            // Both credential fields are cleared after the base mapping, so no entity read returns
            // a stored password.
            dto.AuthPassword = string.Empty;
            dto.Password = string.Empty;

            return dto;
        }

        /// <summary>
        /// Publishes Polyedro Menu.
        /// </summary>
        public PolyedroOperationResult PublishProcedure(PublishMenuParams @params)
        {
            if (@params == null) { throw new ArgumentNullException("params"); }

            try
            {
                string restOperation = string.Empty;

                IBizFactory factory = new BizFactory();

                // creo una istanza del servizio attraverso il quale faccio la pubblicazione
                var service = factory.CreateService<IPolyedroService>();
                bool result = service.PublishProcedure(restOperation);

                // A false return is not an exception. It is logged and recorded as a Warning in
                // the session message bag, which makes the returned result report BadRequest.
                if (result == false)
                {
                    string messageString = "PolyedroWSFWManager.PublishProcedure => ret 'false'";
                    if (Logger.IsWarnEnabled())
                    {
                        Logger.Warn(messageString);
                    }

                    Warning warning = new Warning((long)FW_TabelleModulo_MessageCodes.GenericError, messageString);

                    FrameworkServices.Session.MessageBag.AddMessage(warning);
                }

                // The session's messages, including any warning added above, go into the result,
                // and its status is BadRequest if there are any.
                return new PolyedroOperationResult(FrameworkServices.Session.MessageBag.TakeMessages());
            }
            catch (Exception ex)
            {
                if (Logger.IsErrorEnabled())
                {
                    Logger.Error("PolyedroServiceFWManager.PublishProcedure => error thrown: '{0}'", ex.Message);
                    Logger.Error(ex);
                }

                // The bare throw keeps the original exception and its stack trace for the caller
                // after logging.
                throw;
            }
        }

        /// <summary>
        /// Publishes a new base configuration and returns what is stored afterwards, with the
        /// password blanked. A null DTO in the result means the publish reported failure.
        /// </summary>
        public PublishBaseConfigurationResult PublishBaseConfiguration(PolyedroConfigurationDTO configDTO)
        {
            if(configDTO == null) { throw new ArgumentNullException("configDTO"); }

            // business operations for make publication
            IBizFactory factory = new BizFactory();
            IPolyedroWSFWBiz polyedroWSFWBiz = factory.CreateBiz<IPolyedroWSFWBiz>();

            // the password is never sent back to clients, so an empty one keeps the stored value
            string password = configDTO.Password;
            // Example: a client reads the configuration (password comes back blank), changes only
            // Port and sends it back with Password "". The stored password is then reused. With
            // nothing stored, the empty value is published as given.
            if (string.IsNullOrEmpty(password))
            {
                PolyedroBaseConfiguration storedConfig = polyedroWSFWBiz.ReadBaseConfiguration();
                if (storedConfig != null)
                {
                    password = storedConfig.Password;
                }
            }

            PolyedroBaseConfiguration baseConfig = new PolyedroBaseConfiguration() {
                            BaseUrl = configDTO.BaseUrl,
                            Port = configDTO.Port,
                            DispatcherAddress = configDTO.DispatcherAddress,
                            Server = configDTO.Server,
                            Database = configDTO.Database,
                            Username = configDTO.Username,
                            Password = password,
                            Grouping = configDTO.Grouping,
                            MenuEntry = configDTO.MenuEntry,
                            ProcedureId = configDTO.ProcedureId
                        };

            // A false return skips the read-back and leaves resultDTO null, which
            // PublishBaseConfigurationResult reports as NotFound.
            bool result = polyedroWSFWBiz.PublishBaseConfiguration(baseConfig);

            // mapping back the published polyedro base configuration

            PolyedroConfigurationDTO resultDTO = null;

            if (result == true)
            {
                // Read the published polyedro base configuration                
                baseConfig = polyedroWSFWBiz.ReadBaseConfiguration();
                // The configuration is read back instead of echoing the input, so the response
                // shows what was stored. A missing read-back right after a successful publish is
                // raised as a server error.
                if (baseConfig == null)
                {
                    throw new InternalServerErrorException("Expected NOT NULL PolyedroBaseConfiguration after publication!");
                }
                // Mapping back blanks the password, as every outbound configuration does.
                resultDTO = MapDTO(baseConfig);                
            }

            // dto
            return new PublishBaseConfigurationResult(resultDTO);
        }

        /// <summary>
        /// Recupera la configurazione base di Polyedro all'interno di ALYANTE 
        ///     ==> Base URL
        ///         Port
        ///         Dispatcher Address
        ///         Server
        ///         Database
        ///         Username
        ///         Password
        ///         Grouping
        ///         Menu Entry
        ///         Procedure ID
        /// 
        /// </summary>
        /// <returns>
        /// PublishBaseConfigurationResult { PolyedroConfigurationDTO }, con DTO null se non c'è base configuration pubblicata
        /// </returns>
        public PublishBaseConfigurationResult GetBaseConfiguration()
        {
            IBizFactory factory = new BizFactory();
            IPolyedroWSFWBiz polyedroWSFWBiz = factory.CreateBiz<IPolyedroWSFWBiz>();

            PolyedroConfigurationDTO resultDTO = null;

            // Read the published polyedro base configuration                
            PolyedroBaseConfiguration baseConfig = polyedroWSFWBiz.ReadBaseConfiguration();
            // With no published configuration the DTO stays null and the result reports NotFound
            // rather than throwing.
            if (baseConfig != null)
            {                
                resultDTO = MapDTO(baseConfig);
            }

            // dto
            return new PublishBaseConfigurationResult(resultDTO);
        }

        public PolyedroCompaniesOperationResult GetPortalCompanies(int pageSize, int pageNumber, bool includeEnabled)
        {
            IBizFactory factory = new BizFactory();
            IPolyedroService polyedroService = factory.CreateService<IPolyedroService>();

            // The paging and filter arguments pass through unchecked, and the service decides what
            // they mean.
            PolyedroCompanyResult polyedroCompanyResult = polyedroService.GetPortalCompanies(pageSize, pageNumber, includeEnabled);

            // result
            IEnumerable<BaseMessage> unreadMessages = FrameworkServices.Session.MessageBag.TakeMessages();

            // Messages raised by the listing decide the status, so any message yields BadRequest
            // even though the company page is attached.
            return new PolyedroCompaniesOperationResult(polyedroCompanyResult, unreadMessages);
        }

        public PolyedroOperationResult JoinCompanies(JoinConfigurationDTO joinConfig)
        {
            if(joinConfig == null) { throw new ArgumentNullException("joinConfig"); }

            IBizFactory factory = new BizFactory();
            IPolyedroService polyedroService = factory.CreateService<IPolyedroService>();

            int alyanteCompanyId = joinConfig.AlyanteCompanyID;
            int polyedroCompanyId = joinConfig.PolyedroCompanyID;
            bool result = polyedroService.Join(alyanteCompanyId, polyedroCompanyId);

            // Unlike PublishProcedure, a false return here is only logged and no message is added.
            // The response is therefore OK unless the service itself put messages in the bag.
            if (result == false)
            {
                string messageString = string.Format("PolyedroWSFWManager.JoinCompanies => ret 'false' with alyanteCompanyId {0} and polyedroCompanyId {1}", alyanteCompanyId, polyedroCompanyId);
                if (Logger.IsWarnEnabled())
                {
                    Logger.Warn(messageString);
                }
            }

            // result
            IEnumerable<BaseMessage> unreadMessages = FrameworkServices.Session.MessageBag.TakeMessages();

            return new PolyedroOperationResult(unreadMessages);
        }

        public PolyedroOperationResult UnjoinCompanies(UnjoinConfigurationDTO unjoinConfig)
        {
            if (unjoinConfig == null) { throw new ArgumentNullException("unjoinConfig"); }

            IBizFactory factory = new BizFactory();
            IPolyedroService polyedroService = factory.CreateService<IPolyedroService>();

            int alyanteCompanyId = unjoinConfig.AlyanteCompanyID;
            bool result = polyedroService.Unjoin(alyanteCompanyId);

            // As with JoinCompanies, failure is only logged, and the status comes only from
            // messages the service recorded.
            if (result == false)
            {
                string messageString = string.Format("PolyedroWSFWManager.UnjoinCompanies => ret 'false' with alyanteCompanyId {0}", alyanteCompanyId);
                if (Logger.IsWarnEnabled())
                {
                    Logger.Warn(messageString);
                }
            }

            // result
            IEnumerable<BaseMessage> unreadMessages = FrameworkServices.Session.MessageBag.TakeMessages();

            return new PolyedroOperationResult(unreadMessages);
        }
        #region outbound dto mapping
        private PolyedroConfigurationDTO MapDTO(PolyedroBaseConfiguration baseConfig)
        {
            if (baseConfig == null) { throw new ArgumentNullException("baseConfig"); }

            // Password is always sent back empty, which is why PublishBaseConfiguration treats an
            // empty inbound password as "keep the stored one".
            PolyedroConfigurationDTO dto = new PolyedroConfigurationDTO()
            {
                BaseUrl = baseConfig.BaseUrl,
                Port = baseConfig.Port,
                DispatcherAddress = baseConfig.DispatcherAddress,
                Server = baseConfig.Server,
                Database = baseConfig.Database,
                Username = baseConfig.Username,
                Password = string.Empty,
                Grouping = baseConfig.Grouping,
                MenuEntry = baseConfig.MenuEntry,
                ProcedureId = baseConfig.ProcedureId
            };

            return dto;
        }
        #endregion

    }
}
