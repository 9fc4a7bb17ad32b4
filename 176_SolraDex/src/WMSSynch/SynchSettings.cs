using System;
using System.Configuration;

namespace WMSSynch
{
	/// <summary>Settings of a round: the program's .config, with the WMS environment given by /ambiente.</summary>
	public class SynchSettings
	{
		public string ConnectionString { get; set; }
		public long CompanyCode { get; set; }
		public bool FullSynch { get; set; }
		public string WmsBaseUrl { get; set; }
		public string WmsEnvironment { get; set; }
		public string WmsUser { get; set; }
		public string WmsPassword { get; set; }
		public string WmsApplicationUser { get; set; }

		public static SynchSettings FromConfig()
		{
			var app = ConfigurationManager.AppSettings;
			return new SynchSettings
			{
				ConnectionString = app["ConnectionString"],
				CompanyCode = Convert.ToInt64(app["CompanyCode"]),
				FullSynch = Convert.ToBoolean(app["FullSynch"]),
				WmsBaseUrl = app["WmsBaseUrl"],
				WmsEnvironment = app["WmsEnvironment"],
				WmsUser = app["WmsUser"],
				WmsPassword = app["WmsPassword"],
				WmsApplicationUser = app["WmsApplicationUser"],
			};
		}
	}
}
