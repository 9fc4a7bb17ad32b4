using AutoMapper;
using System;
using System.Linq;
using System.Net;
using System.ComponentModel.DataAnnotations;
using RestSharp;
using SolraDex.AlyCE.Common.Messages;
using SolraDex.AlyCE.Shared.Diagnostics;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Common.DTO;
using SolraDex.AlyCE.Services.Common.Params;
using SolraDex.AlyCE.Services.Common.Results;

namespace SolraDex.AlyCE.Services.Managers
{
    /// <summary>
    /// Sends one configured outbound web call per Notify, and only when the notification row exists
    /// for AppName and NotifyName and is switched on for the current company.
    /// </summary>
    public abstract class BaseNotifyManager : BaseManagerWithSession, INotifyManager
    {
        /// <summary>
        /// [IT] Nome dell'applicazione</para>
        /// [EN] Application name</para>
        /// </summary>
        public abstract string AppName { get; }

        /// <summary>
        /// [IT] Nome dell'URL</para>
        /// [EN] URL name</para>
        /// </summary>
        public abstract string NotifyName { get;  }
  
        /// <summary>
        /// [IT] Mappa nel DTO il risultato della query di configurazione della notifica</para>
        /// [EN] Maps in the DTO the results of the notify configuration query</para>
        /// </summary>
        private INotifyConfigurationDTO MapDTO()
        {
            // Reads the notification configuration for AppName and NotifyName; returns null when
            // no row matches, so Notify can tell "not configured" from "not active".
            using(var cp = FrameworkServices.Session.ConnectionProvider.Wrap())
            {
                var dbCommand = cp.Connection.CreateCommand();
                // The LEFT JOIN keeps the notification row even without an activation row for
                // @Ditta; FW7D_ID_FW8H then reads as NULL, which Notify treats as switched off.
                dbCommand.CommandText = @"SELECT FW7B_URL, FW7B_INDREQUESTTYPE, FW7D_ID_FW8H
FROM FW7A_APPS a
    INNER JOIN FW7B_APPNOTIFIES n ON a.FW7A_ID = n.FW7B_ID_FW7A
    LEFT JOIN FW7D_NOTIFYACTIVATION na ON n.FW7B_ID = na.FW7D_ID_FW7B AND na.FW7D_DITTA_CG18 = @Ditta
WHERE FW7A_CODAPP = @AppName AND FW7B_CODNOT = @NotifyName";
                var dbCommandParameter = dbCommand.CreateParameter();
                dbCommandParameter.ParameterName = "@AppName";
                dbCommandParameter.Value = AppName;
                dbCommand.Parameters.Add(dbCommandParameter);
                dbCommandParameter = dbCommand.CreateParameter();
                dbCommandParameter.ParameterName = "@NotifyName";
                dbCommandParameter.Value = NotifyName;
                dbCommand.Parameters.Add(dbCommandParameter);
                dbCommandParameter = dbCommand.CreateParameter();
                dbCommandParameter.ParameterName = "@Ditta";
                dbCommandParameter.Value = IdAziendaCorrente;
                dbCommand.Parameters.Add(dbCommandParameter);

                // Only the first row is read; if several rows match, the rest are ignored.
                var dbDataReader=dbCommand.ExecuteReader();
                if (dbDataReader.Read())
                {
                    var result = new NotifyConfigurationDTO();
                    // The URL column is read without a DBNull check, so a NULL URL makes GetString
                    // throw instead of returning a DTO.
                    var iUrl = dbDataReader.GetString(dbDataReader.GetOrdinal("FW7B_URL"));
                    result.Url = iUrl;
                    // RequestType is left at its default when the column is NULL; a non-null value
                    // must fit in a byte for GetByte.
                    var iRequestType = dbDataReader.GetOrdinal("FW7B_INDREQUESTTYPE");
                    if (!dbDataReader.IsDBNull(iRequestType))
                    {
                        var iRequestTypeValue = dbDataReader.GetByte(iRequestType);
                        result.RequestType = (RequestType)iRequestTypeValue;
                    }
                    var iActivationId = dbDataReader.GetOrdinal("FW7D_ID_FW8H");
                    if(!dbDataReader.IsDBNull(iActivationId))
                    {
                        result.ActivationId = dbDataReader.GetInt32(iActivationId);
                    }
                    return result;
                }
                return null;
            }
        }

        /// <summary>
        /// [IT] Metodo che implementa l'operazione Notify</para>
        /// [EN] Method that implements the Notify operation</para>
        /// </summary>
        public NotifyResult Notify(NotifyParams @params)
        {
            // The null check on params comes before the database read, so a null call never
            // reaches the database.
            if (@params == null)
            {
                throw new ArgumentNullException("params");
            }

            var item = MapDTO();

            string url;
            // Not configured gives 400 and an error log, while configured but inactive gives 403
            // and only an info log.
            if (item == null)
            {
                var message = string.Format("Invalid request: expected a valid DTO for appName '{0}' and notifyName '{1}' but was 'NULL'", AppName, NotifyName);
                if (Logger.IsErrorEnabled())
                {
                    Logger.Error(message);
                }
                Message message1 = new Message(new ValidationResult(message));
                return new NotifyResult(HttpStatusCode.BadRequest, message1);
            }
            if (item.ActivationId == null || !item.ActivationId.HasValue)
            {
                var message = string.Format("Inactive notify '{0}' for app '{1}'", NotifyName, AppName);
                if (Logger.IsInfoEnabled())
                {
                    Logger.Info(message);
                }
                Message message1 = new Message(new ValidationResult(message));
                return new NotifyResult(HttpStatusCode.Forbidden, message1);
            }
            url = item.Url;

            var client = new RestClient(url);
            // Header and body hooks run after the method is fixed from configuration and before
            // the call, so overrides can only shape the request, not pick its target.
            var request = new RestRequest((Method)item.RequestType);
            HandleRequestHeader(request, @params);
            HandleRequestBody(request, @params);

            var result = client.Execute(request); //Chiamata

            // Any status other than 200, including other 2xx codes, is reported as failed with
            // 400, and the request body is logged for diagnosis.
            if (result.StatusCode != HttpStatusCode.OK)
            {

                // With no body parameter added by HandleRequestBody, the log shows "EMPTY".
                var parameter = request.Parameters.FirstOrDefault(p => p.Type == ParameterType.RequestBody);
                var message = string.Format("Response '{0}' from NotificationServer '{1}' with Body '{2}'", result.StatusCode, url, (parameter != null ? parameter.Value : "EMPTY"));
                if (Logger.IsErrorEnabled())
                {
                    Logger.Error(message);
                }
                Message message1 = new Message(new ValidationResult(message));
                return new NotifyResult(HttpStatusCode.BadRequest, message1);
            }
            return new NotifyResult();
        }

        /// <summary>
        /// <para>[IT] Crea l'Header della Request per le notifiche di tipo REST, di default non viene inserito nessun Header</para>
        /// <para>[EN] Create the request header to send the notification by REST, by default no header is added</para>
        /// </summary>
        public virtual void HandleRequestHeader(IRestRequest request, NotifyParams @params)
        {
        }

        /// <summary>
        /// <para>[IT] Crea il Body della Request, default non viene inserito nessun contenuto nel Body</para>
        /// <para>[EN] Create the request body, by default no content is added to the Body</para>
        /// </summary>
        public virtual void HandleRequestBody(IRestRequest request, NotifyParams @params)
        {

        }
    }
}
