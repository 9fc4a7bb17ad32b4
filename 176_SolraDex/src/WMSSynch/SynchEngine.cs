using System;
using System.Collections;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Linq;
using System.Net.Http;
using System.Net.Http.Headers;
using System.Text;
using Newtonsoft.Json;
using SolraDex.LogisticaNext.Services.LO_CommonData.DTO.Import;
using WMSSynch.EntitySynchPlugs;

namespace WMSSynch
{
	/// <summary>
	/// Runs one synchronisation round: every entity plug selects its codes from the ERP database, loads each code into
	/// its import DTO, posts the list to the WMS Web API and marks the rows as sent.
	/// </summary>
	public class SynchEngine
	{
		private readonly SynchSettings _settings;
		private readonly HttpClient _httpClient;

		public Guid SyncSessionID { get; } = Guid.NewGuid();

		public SynchEngine(SynchSettings settings)
		{
			_settings = settings;
			_httpClient = new HttpClient { BaseAddress = new Uri(settings.WmsBaseUrl), Timeout = TimeSpan.FromSeconds(30) };
		}

		/// <summary>Creates every plug of this program for the session, the company and the ERP connection.</summary>
		public IList<IEntitySynchPlug> LoadPlugs()
		{
			return typeof(IEntitySynchPlug).Assembly.GetTypes()
				.Where(t => typeof(IEntitySynchPlug).IsAssignableFrom(t) && t.IsClass && !t.IsAbstract)
				.OrderBy(t => t.Name)
				.Select(t => (IEntitySynchPlug)Activator.CreateInstance(t, SyncSessionID, _settings.CompanyCode, _settings.ConnectionString))
				.ToList();
		}

		/// <summary>Synchronises every plug; a failing plug is logged and the others go on. Returns the plugs that failed.</summary>
		public int RunRound()
		{
			int failed = 0;
			foreach (var plug in LoadPlugs())
			{
				try
				{
					Synch(plug);
				}
				catch (Exception ex)
				{
					failed++;
					Logger.Log.Error(plug.GetType().Name + " failed: " + ex.Message);
				}
			}
			return failed;
		}

		private void Synch(IEntitySynchPlug plug)
		{
			using (var connection = new SqlConnection(_settings.ConnectionString))
			{
				connection.Open();
				if (!_settings.FullSynch)
				{
					// claims the rows queued for this company, so that the plugs' diff queries find them under this session
					using (var claim = new SqlCommand("UPDATE WM99_DRIVERSYNC SET WM99_SYNCSESSIONID = @session WHERE WM99_DITTA_CG18 = @company AND WM99_INDSTATO = 1", connection))
					{
						claim.Parameters.AddWithValue("@session", SyncSessionID);
						claim.Parameters.AddWithValue("@company", _settings.CompanyCode);
						claim.ExecuteNonQuery();
					}
				}

				var codes = new List<string>();
				using (var cmd = _settings.FullSynch ? plug.GetCodesCommandFullSynch(connection) : plug.GetCodesCommandDiffSynch(connection))
				using (var reader = cmd.ExecuteReader())
				{
					while (reader.Read())
						codes.Add(Convert.ToString(reader.GetValue(0)));
				}

				var dtos = new List<BaseImportDTO>();
				foreach (string code in codes)
				{
					using (var cmd = plug.getDTOCommand(code, connection))
					using (var reader = cmd.ExecuteReader())
					{
						if (reader.Read())
							dtos.Add(plug.GetDTO(code, reader));
					}
				}

				if (dtos.Count > 0)
					Send(plug.GetSendQueryString(_settings.WmsEnvironment, _settings.WmsApplicationUser), dtos);

				using (var mark = new SqlCommand(plug.GetMarkAsSentCommandText(), connection))
					mark.ExecuteNonQuery();
			}
		}

		/// <summary>Posts an import list to the WMS and returns its results; rows the WMS refuses are logged.</summary>
		public ImportResultListDTO Send(string requestUri, IList importList)
		{
			var request = new HttpRequestMessage(HttpMethod.Post, requestUri);
			request.Headers.Accept.Add(new MediaTypeWithQualityHeaderValue("application/json"));
			request.Headers.Add("Authorization-Scope", _settings.WmsEnvironment);
			request.Headers.Add("Authorization", "Basic " + Convert.ToBase64String(Encoding.UTF8.GetBytes(_settings.WmsUser + ":" + _settings.WmsPassword)));
			request.Content = new StringContent(JsonConvert.SerializeObject(new { ImportList = importList }), Encoding.UTF8, "application/json");

			HttpResponseMessage response = _httpClient.SendAsync(request).Result;
			response.EnsureSuccessStatusCode();
			var results = JsonConvert.DeserializeObject<ImportResultListDTO>(response.Content.ReadAsStringAsync().Result);
			foreach (var error in results.ResultList.Where(x => x.OperationResult == ImportOperationResult.Error))
				Logger.Log.Error("import failed " + error.ObjectKey + ": '" + error.Message + "'");
			return results;
		}
	}
}
