/*
 * Builds the outgoing request for the Approve application's Newdoc notification. The header step
 * adds credentials from the application settings and a JSON content type. The body step parses the
 * incoming SourceBody JSON into SourceRdaNotifyDTO and maps its Alyante users to web API users
 * through the storage provider. It then reads one value from FW95_SETTINGS over the session's
 * connection and packs everything into a DestinationRdaNotifyDTO sent as JSON. The three internal
 * classes at the end only carry data between these steps.
 */
using System;
using System.Linq;
using RestSharp;

using WebApi.Shared;

using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Common.Params;
using SolraDex.AlyCE.Services.Common.Exceptions;
using SolraDex.AlyCE.Services.Managers;
using SolraDex.AlyCE.Services.Common.Logging;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Common.Authentication;
using System.Text;
using System.Data;
using System.Collections.Generic;
using System.Configuration;

namespace SolraDex.FenriVia.MG_Documenti.Managers.Custom
{
    public class ApproveNewdocNotifyManager : BaseNotifyManager
    {
		#region Private costs

		/// <summary>
		/// Key looked up in FW95_SETTINGS.FW95_CODICE; the FW95_VALORE found for it becomes
		/// CodiceInstallazione in the outgoing body, not a request address.
		/// </summary>
		private const string WebApiUrl = "FW_WEBAPI_URL";
		/// <summary>
		/// This key and the next are read through ConfigurationManager.AppSettings, where a missing
		/// key yields null; that null is passed to AddHeader as it is.
		/// </summary>
		private const string NotifyUserName = "ApproveNotify_UserName";
		private const string NotifyPassword = "ApproveNotify_Password";

		#endregion

		#region Public properties

		public override string AppName
		{
			get
			{
				return "Approve";
			}
		}

		/// <summary>
		/// Name of this notify
		/// </summary>
		public override string NotifyName
		{
			get { return "Newdoc"; }
		}

		#endregion

		#region Public methods

		/// <summary>
		/// Sets the headers on every outgoing notify request: the account of the notification
		/// server comes from the host's settings. A null request is rejected before anything is added.
		/// </summary>
		public override void HandleRequestHeader(IRestRequest request, NotifyParams @params)
		{
			if (request == null)
			{
				throw new ArgumentNullException("request");
			}

			request.AddHeader("username", ConfigurationManager.AppSettings[NotifyUserName]);
			request.AddHeader("password", ConfigurationManager.AppSettings[NotifyPassword]);
			request.AddHeader("Content-Type", "application/json");
			
		}

		/// <summary>
		/// Checks run in order: request, params, SourceBody, parsed DTO, user list, storage
		/// provider. Any failure throws before the database is queried or a body is added.
		/// </summary>
		public override void HandleRequestBody(IRestRequest request, NotifyParams @params)
		{
			if (request == null)
			{
				throw new ArgumentNullException("request");
			}

			if (@params == null)
			{
				throw new ArgumentNullException("params");
			}

			string sourceBody = @params.SourceBody;
			if (string.IsNullOrEmpty(sourceBody))
			{
				throw new BadRequestException("Expected NOT NULL sourceBody");
			}

			var incomingNotifyDTO = Utils.FromJson<SourceRdaNotifyDTO>(sourceBody);
			if (incomingNotifyDTO == null)
			{
				var message = "invalid request: expected a valid 'SourceRdaNotifyDTO' but was 'NULL'";
				HostLog.Error(message);

				throw new BadRequestException(message);
			}

			var alyanteUsers = incomingNotifyDTO.AlyanteUsers;
			// A null or zero-length AlyanteUsers array is rejected, so the storage lookup never
			// receives an empty list.
			if (alyanteUsers == null || !alyanteUsers.Any())
			{
				var message = string.Format("Expected not empty list AlyanteUsers");
				HostLog.Error(message);
				throw new BadRequestException(message);
			}

			IStorageProvider storageProvider = @params.StorageProvider;
			if (storageProvider == null)
			{
				throw new InvalidOperationException("Expected NOT NULL storageProvider");
 			}

			IList<string> utentiDestinatari = storageProvider.GetWebApiUsers(alyanteUsers, @params.Environment);
			// Recipients travel as one string: users u1 and u2 become "u1;u2", and an empty mapped
			// list gives an empty string.
			var utentiDestinatariString = string.Join(";", utentiDestinatari);

			string codiceInstallazioneRdA;
			ISession session = FrameworkServices.Session;
			IConnectionProvider connectionProvider = session.ConnectionProvider;
			using (IWrappedConnectionProvider wrappedConnectionProvider = connectionProvider.Wrap())
			{
				IDbConnection con = wrappedConnectionProvider.Connection;

				using (var cmd = con.CreateCommand())
				{
					cmd.CommandText = @"SELECT FW95_VALORE
FROM FW95_SETTINGS
WHERE FW95_CODICE = @Codice";

					IDbDataParameter codiceParameter = cmd.CreateParameter();
					codiceParameter.ParameterName = "@Codice";
					codiceParameter.Value = WebApiUrl;
					cmd.Parameters.Add(codiceParameter);

					// Only the first matching row is read; with no row the setting counts as
					// absent and the request fails with InternalServerErrorException.
					IDataReader dr = cmd.ExecuteReader();
					if (!dr.Read())
					{
						var message = string.Format("Expected not NULL '{0}' setting in FW95_SETTINGS", WebApiUrl);
						HostLog.Error(message);

						throw new InternalServerErrorException(message);
					}
					codiceInstallazioneRdA = dr.GetString(dr.GetOrdinal("FW95_VALORE"));
				}
			}
			// The payload is serialized to its own JSON string before nesting, so the outgoing
			// body carries it as a string field rather than as a nested object.
			var payload = new RdaNotifyPayload
			{
				scope = @params.Environment,
				ditta = incomingNotifyDTO.CompanyCode,
				numreg = incomingNotifyDTO.NumReg
			};

			var notifyDTO = new DestinationRdaNotifyDTO
			{
				CodiceApplicazione = "TS.AppRdA",
				CodiceInstallazione = codiceInstallazioneRdA,
				Titolo = incomingNotifyDTO.Title,
				Messaggio = incomingNotifyDTO.Message,
				UtentiDestinatari = utentiDestinatariString,
				Payload = Utils.ToJson(payload)
			};

			request.AddJsonBody(notifyDTO);
			request.RequestFormat = DataFormat.Json;
		}

		#endregion
	}

	/// <summary>
	/// Shape expected in the incoming SourceBody JSON.
	/// </summary>
	internal class SourceRdaNotifyDTO
	{
		public string Title { get; set; }
		public string Message { get; set; }

		/// <summary>
		/// ID in Alyante
		/// </summary>
		public string NumReg { get; set; }

		/// <summary>
		/// ID in Alyante
		/// </summary>
		public string CompanyCode { get; set; }

		public string[] AlyanteUsers { get; set; }
	}

	/// <summary>
	/// Body sent to the notification server; UtentiDestinatari holds the semicolon-joined user list
	/// and Payload holds the serialized RdaNotifyPayload.
	/// </summary>
	internal class DestinationRdaNotifyDTO
	{
		public string CodiceInstallazione { get; set; }
		public string UtentiDestinatari { get; set; }
		public string Payload { get; set; }
		public string Titolo { get; set; }
		public string Messaggio { get; set; }
		public string CodiceApplicazione { get; set; }
	}

	/// <summary>
	/// Carries the environment, company code and registration number that go into Payload.
	/// </summary>
	internal class RdaNotifyPayload {
		public string scope { get; set; }
		public string ditta { get; set; }
		public string numreg { get; set; }
	}
}
