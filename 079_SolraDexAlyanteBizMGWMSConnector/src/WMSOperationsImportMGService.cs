/*
 * Splits a batch of warehouse movements by company. For each company it writes a session snapshot
 * and that company's movements as JSON into a temp file, then starts an external importer
 * executable with the file path as its only argument. SetSession must be called first, because
 * every iteration reads the stored session. The started processes are not awaited, and their
 * standard output goes to the debug log.
 */
namespace SolraDex.Alyante.Biz.MG_WMSConnector
{
	using System;
	using System.Collections.Generic;
	using System.Diagnostics;
	using System.IO;
	using System.Linq;
	using SolraDex.AlyCE.Biz;
	using SolraDex.AlyCE.Common.Authentication;
	using SolraDex.AlyCE.Services;
	using SolraDex.AlyCE.Shared.Diagnostics;
	using SolraDex.Alyante.MG_WMSConnector;

	public class WMSOperationsImportMGService : IWMSOperationsImportMGService, IServiceActivation
	{
		protected static readonly ILogManager Logger = FrameworkServices.Logger;

		private ISession _session = null;

		public bool ImportFromWMS(WMSOperationsImportOpList param)
		{
			// Codes come back distinct and sorted as strings, so companies 2, 10 and 2 give "10"
			// then "2".
			var companyCodes = GetCompanyCodesList(param);

			foreach (string companyCode in companyCodes)
			{
				var operationList = GetCompanyOperations(companyCode, param);

				((UserConfiguration)((IClientSession)FrameworkServices.Session).UserConfiguration).CompanyCode = companyCode;

				Logger.Debug("Servizio WMSOperationsImportMG correttamente chiamato");

				// Carries the stored session's account and configuration to the importer alongside
				// the operations.
				var sessData = new SolraDex.Alyante.MG_WMSConnector.InteropDTO.SessionInfoDto()
				{
					UserAccountInfo = (UserAccount)((IClientSession)_session).UserAccount,
					UserConfigurationInfo = (UserConfiguration)((IClientSession)_session).UserConfiguration
				};

				// A character with code 2 separates the session JSON from the operations JSON, so
				// the importer receives both in one file.
				var paramFileContent = SolraDex.AlyCE.Services.Common.Utils.ToJson(sessData) + Convert.ToChar(2) + SolraDex.AlyCE.Services.Common.Utils.ToJson(operationList);

				var fileTempDir = System.IO.Path.GetTempPath();
				// A fresh GUID per company gives each started process its own temp file.
				var fileId = Guid.NewGuid();
				var fileTemp = System.IO.Path.Combine(fileTempDir, fileId.ToString());

				File.WriteAllText(fileTemp, paramFileContent, System.Text.Encoding.UTF8);

				Console.WriteLine(Environment.CurrentDirectory);

				var arguments = fileTemp;

				// The executable path is relative and resolves from the current directory, which
				// is also set as the working directory.
				var processStartInfo = new ProcessStartInfo(@"..\..\MAGAZZINO\EXE\WMSOperationsImport.exe")
				{
					Arguments = arguments,
					WorkingDirectory = Environment.CurrentDirectory,
					UseShellExecute = false,
					CreateNoWindow = true,
					RedirectStandardOutput = true
				};

				Logger.Debug("cmd: {0} {1} - workingDirectory: {2}", processStartInfo.FileName, processStartInfo.Arguments, processStartInfo.WorkingDirectory);

				Process process = Process.Start(processStartInfo);

				// Forwards each non-null output line to the debug log, where null marks the end of
				// the stream. BeginOutputReadLine starts these asynchronous reads and relies on
				// RedirectStandardOutput being set.
				process.OutputDataReceived += (sender, e) => { if (e.Data != null) Logger.Debug("{0}", e.Data); };
				process.BeginOutputReadLine();

				Logger.Debug("Launched process " + process.Id);
			}

			// Returns true once every process has been started, without waiting for any of them to
			// finish.
			return true;
		}


		/// <summary>
		/// Keeps the movements whose Company equals the parsed code, and fills only WhMovMasterList
		/// in the returned list.
		/// </summary>
		private WMSOperationsImportOpList GetCompanyOperations(string companyCode, WMSOperationsImportOpList param)
		{
			var ret = new WMSOperationsImportOpList()
			{
				WhMovMasterList = param.WhMovMasterList.Where(s => s.Company == decimal.Parse(companyCode)).ToList()
			};

			return ret;
		}

		private List<string> GetCompanyCodesList(WMSOperationsImportOpList param)
		{
			return param.WhMovMasterList.Select(s => ((int)s.Company).ToString()).Distinct().OrderBy(s => s).ToList();
		}

		public void SetSession(ISession session)
		{
			if (session == null)
			{
				throw new ArgumentNullException("session");
			}

			_session = session;
		}
	}
}
