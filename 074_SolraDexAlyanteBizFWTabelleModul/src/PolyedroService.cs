using System;
using System.Collections.Generic;
using System.Data;
using System.Globalization;
using System.Linq;
using System.Xml.Linq;
using RestSharp;
using SolraDex.Alyante.FW_TabelleModulo;
using SolraDex.Alyante.FW_TabelleModulo.Messages;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Common.Messages;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared.Diagnostics;

namespace SolraDex.Alyante.Biz.FW_TabelleModulo
{
    /// <summary>
    /// The link of the application with the Polyedro portal, over the portal's REST services: the
    /// service rows of FW90_TPSERVICES (PolyedroWSFW) hold their addresses and credentials, and
    /// PolyedroClientService sends each call with the token of the authentication service. Version
    /// and companies go to the administration service (4), the procedure, groups and users to the
    /// menu service (1). A failure is logged and left in the session's messages, and the method
    /// answers false (or null, or WS_CALL_ERROR).
    /// </summary>
    public class PolyedroService : IPolyedroService, IServiceActivation
    {
        /// <summary>The portal's main application, whose version get_ver reports.</summary>
        internal const string MainApplication = "main";
        /// <summary>Start mode of a published procedure: a remote desktop program.</summary>
        internal const string ProcedureMode = "rdp";
        /// <summary>The portal answers this status when a group or user it is sent already exists.</summary>
        internal const int AlreadyExistsStatus = 107;

        private static readonly ILogManager Logger = FrameworkServices.Logger;

        private IGEConfigurationService _configurationService;

        public void With(IGEConfigurationService customService)
        {
            if (customService == null)
                throw new ArgumentNullException("customService");
            _configurationService = customService;
        }

        private IGEConfigurationService ConfigurationService
        {
            get { return _configurationService ?? (_configurationService = new BizFactory().CreateService<IGEConfigurationService>()); }
        }

        /// <summary>
        /// OK when the portal reports a version of its main application, INVALID_VERSION when it
        /// reports none, WS_CALL_ERROR when the call fails.
        /// </summary>
        public PolyedroVersionCheckResult PolyedroVersionCheck()
        {
            List<ResponseGetVer> versions;
            try
            {
                versions = Client(PolyedroWSTypeFW.AuthService).Execute<List<ResponseGetVer>>(new RestRequest("get_ver", Method.GET));
            }
            catch (Exception ex)
            {
                Fail(FW_TabelleModulo_MessageCodes.GenericError, "PolyedroService.PolyedroVersionCheck", ex);
                return PolyedroVersionCheckResult.WS_CALL_ERROR;
            }

            bool valid = versions != null && versions.Any(v => v != null && v.Version > 0
                && string.Equals(MainApplication, v.Application, StringComparison.OrdinalIgnoreCase));
            return valid ? PolyedroVersionCheckResult.OK : PolyedroVersionCheckResult.INVALID_VERSION;
        }

        /// <summary>
        /// The application menu (its entries in FW50_MODMENU) as the XML the portal publishes.
        /// </summary>
        public string GetPolyedroMenuXML(string language)
        {
            var menu = new XElement("menu");
            if (!string.IsNullOrEmpty(language))
                menu.SetAttributeValue("lang", language);

            using (var connectionProvider = FrameworkServices.Session.ConnectionProvider.Wrap())
            using (var command = connectionProvider.Connection.CreateCommand())
            {
                command.CommandText = "SELECT FW50_IDVOCETS, FW50_NOME, FW50_DESCR FROM FW50_MODMENU ORDER BY FW50_IDVOCETS";
                using (var reader = command.ExecuteReader())
                {
                    while (reader.Read())
                    {
                        menu.Add(new XElement("voce",
                            new XAttribute("id", Convert.ToString(reader.GetValue(0), CultureInfo.InvariantCulture)),
                            new XAttribute("nome", Convert.ToString(reader.GetValue(1)).Trim()),
                            new XAttribute("descr", Convert.ToString(reader.GetValue(2)).Trim())));
                    }
                }
            }
            return menu.ToString(SaveOptions.DisableFormatting);
        }

        /// <summary>
        /// Registers the procedure with its menu on the portal and keeps the procedure id the
        /// portal gives it in every service row.
        /// </summary>
        public bool PublishProcedure(string language)
        {
            IPolyedroWSFWBiz biz = new BizFactory().CreateBiz<IPolyedroWSFWBiz>();
            PolyedroBaseConfiguration config = biz.ReadBaseConfiguration();
            if (config == null)
            {
                Fail(FW_TabelleModulo_MessageCodes.NoConfigurationSet, "PolyedroService.PublishProcedure: no Polyedro configuration published", null);
                return false;
            }

            if (PolyedroVersionCheck() != PolyedroVersionCheckResult.OK)
            {
                Fail(FW_TabelleModulo_MessageCodes.ErrorPublishingOnPolyedro, "PolyedroService.PublishProcedure: the portal version is not valid", null);
                return false;
            }

            PolyedroWSFW menuService = biz.Read(new PolyedroWSFW.PolyedroWSFWKey { Idservizio = PolyedroWSTypeFW.MenuService });
            PolyedroWSFW authService = biz.Read(new PolyedroWSFW.PolyedroWSFWKey { Idservizio = PolyedroWSTypeFW.AuthService });
            GEConfiguration geConfiguration = ConfigurationService.ReadConfiguration();

            var publish = new PublishMenuRequest
            {
                ambiente = config.Server,
                dbname = config.Database,
                sigla = menuService.Sigla,
                versione = geConfiguration.AppVersion,
                descrizione_proc = config.MenuEntry,
                ip_server = config.DispatcherAddress,
                gruppo = config.Grouping,
                desc_gruppo = config.Grouping,
                menu = GetPolyedroMenuXML(language),
                mod = ProcedureMode,
                url_auth = authService.Url,
            };

            PublishMenuResponse response;
            try
            {
                response = Client(PolyedroWSTypeFW.MenuService).Execute<PublishMenuResponse>(new RestRequest("registra_procedura", Method.POST), publish);
            }
            catch (Exception ex)
            {
                Fail(FW_TabelleModulo_MessageCodes.ErrorPublishingOnPolyedro, "PolyedroService.PublishProcedure", ex);
                return false;
            }

            if (response == null || response.retcod != 0)
            {
                Fail(FW_TabelleModulo_MessageCodes.ErrorPublishingOnPolyedro,
                    string.Format("PolyedroService.PublishProcedure: retcod {0} errcod '{1}'", response == null ? -1 : response.retcod, response == null ? null : response.errcod), null);
                return false;
            }

            return biz.UpdatePolyedroProcedureId(response.bp090_id);
        }

        /// <summary>
        /// Creates the group in the procedure on the portal: its portal id, or -1 on failure.
        /// </summary>
        public int ExportGroupToPolyedro(int idProcedura, GruppoFW gruppo)
        {
            if (gruppo == null)
                throw new ArgumentNullException("gruppo");

            var request = new CreateGroupRequest
            {
                id_proc = idProcedura,
                code_group = gruppo.Codice,
                data = Data(new DataItem { k = "descrizione", v = gruppo.Descr }),
            };
            int idPolyedro;
            return Create(new RestRequest("import_services/create_group", Method.POST), request, out idPolyedro) ? idPolyedro : -1;
        }

        /// <summary>
        /// Creates the user in the procedure on the portal and reports its portal id.
        /// </summary>
        public bool ExportUserToPolyedro(int idProcedura, UtenteFW utente, out int idPolyedro)
        {
            if (utente == null)
                throw new ArgumentNullException("utente");

            var items = new List<DataItem>
            {
                new DataItem { k = "username", v = utente.Username },
                new DataItem { k = "nome", v = utente.Descr },
                new DataItem { k = "lang", v = utente.CodLinguaMg52 },
            };
            if (!string.IsNullOrEmpty(utente.IndEmail))
                items.Add(new DataItem { k = "email", v = utente.IndEmail });

            var rest = new RestRequest("import_services/create_user", Method.POST);
            rest.AddQueryParameter("id_proc", idProcedura.ToString(CultureInfo.InvariantCulture));
            var request = new CreateUserRequest { login_name = utente.Username, data = new DataObject { items = items } };
            return Create(rest, request, out idPolyedro);
        }

        /// <summary>
        /// One page of the portal's companies; null when the portal refuses the call.
        /// </summary>
        public PolyedroCompanyResult GetPortalCompanies(int pageSize = 1000, int pageNumber = 1, bool includeDisabled = false)
        {
            var request = new RestRequest("api/get_portal_companies", Method.GET);
            request.AddQueryParameter("page_len", pageSize.ToString(CultureInfo.InvariantCulture));
            request.AddQueryParameter("page", pageNumber.ToString(CultureInfo.InvariantCulture));
            if (!includeDisabled)
                request.AddQueryParameter("enabled", "true");

            ResponseGetApiServices response;
            try
            {
                response = Client(PolyedroWSTypeFW.AuthService).Execute<ResponseGetApiServices>(request);
            }
            catch (Exception ex)
            {
                Fail(FW_TabelleModulo_MessageCodes.GenericError, "PolyedroService.GetPortalCompanies", ex);
                return null;
            }
            if (!Succeeded("PolyedroService.GetPortalCompanies", response))
                return null;

            // Each record lists code, id and name of a company, in this order.
            var companies = (response.recs ?? new List<DataObject>())
                .Where(r => r != null && r.items != null && r.items.Count >= 3)
                .Select(r => new PolyedroCompany
                {
                    CompanyCode = int.Parse(r.items[0].v, CultureInfo.InvariantCulture),
                    CompanyId = int.Parse(r.items[1].v, CultureInfo.InvariantCulture),
                    CompanyName = r.items[2].v,
                })
                .ToList();

            return new PolyedroCompanyResult
            {
                TotalCount = response.total_recs,
                ActualCount = companies.Count,
                Companies = companies,
                PageSize = response.page_len,
                PageNumber = response.page,
            };
        }

        /// <summary>
        /// Joins the procedure to the portal company and keeps the portal id on the company
        /// (CG18_IDPOLYEDRO).
        /// </summary>
        public bool Join(int alyanteCompanyId, int polyedroCompanyId)
        {
            int? joined;
            if (!ReadCompany(alyanteCompanyId, out joined))
                return false;
            int? procedureId = ProcedureId();
            if (procedureId == null)
                return false;

            if (!CallCompanyOperation("api/join_proc_to_company", polyedroCompanyId, procedureId.Value))
                return false;

            return UpdateCompany(alyanteCompanyId, polyedroCompanyId);
        }

        /// <summary>
        /// Undoes Join: unjoins the procedure from the company's portal company and clears the
        /// portal id of the company.
        /// </summary>
        public bool Unjoin(int alyanteCompanyId)
        {
            int? joined;
            if (!ReadCompany(alyanteCompanyId, out joined))
                return false;
            int? procedureId = ProcedureId();
            if (procedureId == null)
                return false;
            if (joined == null)
            {
                Fail(FW_TabelleModulo_MessageCodes.GenericError, string.Format("PolyedroService.Unjoin: company {0} is not joined to Polyedro", alyanteCompanyId), null);
                return false;
            }

            if (!CallCompanyOperation("api/unjoin_proc_to_company", joined.Value, procedureId.Value))
                return false;

            return UpdateCompany(alyanteCompanyId, null);
        }

        #region Helpers

        private static IPolyedroClientService Client(int serviceType)
        {
            IPolyedroClientService client = new BizFactory().CreateService<IPolyedroClientService>();
            client.SetServiceType(serviceType);
            return client;
        }

        private static DataObject Data(params DataItem[] items)
        {
            return new DataObject { items = items.ToList() };
        }

        /// <summary>
        /// Sends a creation to the menu service: the new (or existing) portal id is the first item
        /// of the answer's data.
        /// </summary>
        private static bool Create(RestRequest request, object body, out int idPolyedro)
        {
            idPolyedro = 0;
            string resource = request.Resource;
            ResponseApiServices response;
            try
            {
                response = Client(PolyedroWSTypeFW.MenuService).Execute<ResponseApiServices>(request, body);
            }
            catch (Exception ex)
            {
                Fail(FW_TabelleModulo_MessageCodes.ErrorPublishingOnPolyedro, "PolyedroService." + resource, ex);
                return false;
            }
            if (response == null || (response.status != AlreadyExistsStatus && !Succeeded("PolyedroService." + resource, response.status, response.messages)))
                return false;
            if (response.data == null || response.data.items == null || response.data.items.Count == 0
                || !int.TryParse(response.data.items[0].v, NumberStyles.Integer, CultureInfo.InvariantCulture, out idPolyedro))
            {
                Fail(FW_TabelleModulo_MessageCodes.ErrorPublishingOnPolyedro, "PolyedroService." + resource + ": no id in the answer", null);
                return false;
            }
            return true;
        }

        private static bool CallCompanyOperation(string resource, int polyedroCompanyId, int procedureId)
        {
            var request = new RestRequest(resource, Method.POST);
            request.AddQueryParameter("id_company", polyedroCompanyId.ToString(CultureInfo.InvariantCulture));
            request.AddQueryParameter("id_proc", procedureId.ToString(CultureInfo.InvariantCulture));
            ResponseApiServices response;
            try
            {
                response = Client(PolyedroWSTypeFW.AuthService).Execute<ResponseApiServices>(request);
            }
            catch (Exception ex)
            {
                Fail(FW_TabelleModulo_MessageCodes.GenericError, "PolyedroService." + resource, ex);
                return false;
            }
            return response != null && Succeeded("PolyedroService." + resource, response.status, response.messages);
        }

        /// <summary>
        /// Whether the company exists (CG18_ANADITTABASE), and the portal company it is joined to.
        /// </summary>
        private static bool ReadCompany(int alyanteCompanyId, out int? idPolyedro)
        {
            idPolyedro = null;
            using (var connectionProvider = FrameworkServices.Session.ConnectionProvider.Wrap())
            using (var command = connectionProvider.Connection.CreateCommand())
            {
                command.CommandText = "SELECT CG18_IDPOLYEDRO FROM CG18_ANADITTABASE WHERE CG18_DITTA = @DITTA";
                AddParameter(command, "DITTA", alyanteCompanyId);
                using (var reader = command.ExecuteReader())
                {
                    if (!reader.Read())
                    {
                        Fail(FW_TabelleModulo_MessageCodes.GenericError, string.Format("PolyedroService: company {0} not found", alyanteCompanyId), null);
                        return false;
                    }
                    if (!reader.IsDBNull(0))
                        idPolyedro = Convert.ToInt32(reader.GetValue(0), CultureInfo.InvariantCulture);
                    return true;
                }
            }
        }

        /// <summary>
        /// Keeps the portal company of the company (null: none).
        /// </summary>
        private static bool UpdateCompany(int alyanteCompanyId, int? idPolyedro)
        {
            using (var connectionProvider = FrameworkServices.Session.ConnectionProvider.Wrap())
            using (var command = connectionProvider.Connection.CreateCommand())
            {
                command.CommandText = "UPDATE CG18_ANADITTABASE SET CG18_IDPOLYEDRO = @IDPOLYEDRO WHERE CG18_DITTA = @DITTA";
                AddParameter(command, "IDPOLYEDRO", idPolyedro.HasValue ? (object)idPolyedro.Value : DBNull.Value);
                AddParameter(command, "DITTA", alyanteCompanyId);
                return command.ExecuteNonQuery() > 0;
            }
        }

        private static void AddParameter(IDbCommand command, string name, object value)
        {
            var parameter = command.CreateParameter();
            parameter.ParameterName = name;
            parameter.Value = value;
            command.Parameters.Add(parameter);
        }

        /// <summary>
        /// The procedure id that the publication of the procedure stored; null (with a message)
        /// when the procedure was never published.
        /// </summary>
        private static int? ProcedureId()
        {
            PolyedroBaseConfiguration config = new BizFactory().CreateBiz<IPolyedroWSFWBiz>().ReadBaseConfiguration();
            if (config == null || config.ProcedureId == 0)
            {
                Fail(FW_TabelleModulo_MessageCodes.NoConfigurationSet, "PolyedroService: the procedure is not published on Polyedro", null);
                return null;
            }
            return config.ProcedureId;
        }

        private static bool Succeeded(string operation, ResponseGetApiServices response)
        {
            return response != null && Succeeded(operation, response.status, response.messages);
        }

        private static bool Succeeded(string operation, int status, IList<Message> messages)
        {
            if (status == 0)
                return true;
            string text = messages != null && messages.Count > 0 && messages[0] != null ? messages[0].msg : null;
            Fail(FW_TabelleModulo_MessageCodes.GenericError, string.Format("{0}: status {1} '{2}'", operation, status, text), null);
            return false;
        }

        private static void Fail(MessageCodes code, string text, Exception exception)
        {
            if (Logger.IsErrorEnabled())
            {
                Logger.Error("{0} {1}", text, exception == null ? string.Empty : exception.Message);
            }
            FrameworkServices.Session.MessageBag.AddMessage(new Error((long)code, text));
        }

        #endregion
    }
}
