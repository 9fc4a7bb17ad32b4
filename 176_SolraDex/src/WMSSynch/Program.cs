using System;

namespace WMSSynch
{
	static class Program
	{
		/// <summary>
		/// WMSSynch [/ambiente:"WMS environment"] [/environments:"tse.ini"] [/WriteLog:false], as PELTEVIK's ExecuteSynch starts it.
		/// </summary>
		static int Main(string[] args)
		{
			var settings = SynchSettings.FromConfig();
			bool writeLog = true;
			string environments = null;
			foreach (string arg in args)
			{
				int colon = arg.IndexOf(':');
				string name = colon < 0 ? arg : arg.Substring(0, colon);
				string value = colon < 0 ? "" : arg.Substring(colon + 1).Trim('"');
				if (name.Equals("/ambiente", StringComparison.OrdinalIgnoreCase) && value.Length > 0)
					settings.WmsEnvironment = value;
				else if (name.Equals("/environments", StringComparison.OrdinalIgnoreCase))
					environments = value;
				else if (name.Equals("/WriteLog", StringComparison.OrdinalIgnoreCase))
					writeLog = !value.Equals("false", StringComparison.OrdinalIgnoreCase);
			}
			if (!writeLog)
				NLog.LogManager.GlobalThreshold = NLog.LogLevel.Off;
			// logged once all the arguments are read, so that /WriteLog:false holds whatever its place
			if (environments != null)
				Logger.Log.Info("environments file: " + environments);

			var engine = new SynchEngine(settings);
			Console.WriteLine("WMSSynch: {0} plugs, session {1}", engine.LoadPlugs().Count, engine.SyncSessionID);
			int failed = engine.RunRound();
			Console.WriteLine("WMSSynch: round done, {0} plugs failed", failed);
			return failed == 0 ? 0 : 1;
		}
	}
}
