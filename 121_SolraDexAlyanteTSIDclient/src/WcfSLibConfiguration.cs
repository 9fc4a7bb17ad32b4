using System;
using System.Xml.Serialization;

namespace SolraDex.Alyante.TSIDclient
{
    [Serializable]
    public class WcfSLibConfiguration
    {
        public WcfSLibConfiguration()
        {
            SignServiceType = LicenceSignValidationType.ExternalProduction;
            Log4NetDebugLevel = LicenceLogLevel.None;
        }

        public WcfSLibConfiguration(LicenceSignValidationType t)
        {
            SignServiceType = t;
            Log4NetDebugLevel = LicenceLogLevel.None;
        }

        public string DebugLevel { get; set; }

        [XmlIgnore]
        public LicenceLogLevel Log4NetDebugLevel
        {
            get
            {
                return (LicenceLogLevel)Enum.Parse(typeof(LicenceLogLevel), DebugLevel);
            }
            set
            {
                DebugLevel = value.ToString();
            }
        }
        public string SignValidationServiceType { get; set; }

        /// <summary>Address of the enterprise bus TsInterface service for stage signing: the StageBusAddress setting of
        /// this library's SolraDexAlyanteTSIDclient.dll.config, else the stage host.</summary>
        public string StageBusAddress { get; set; } = Setting("StageBusAddress") ?? "https://con-stage.bus.example/TsInterface.svc";

        /// <summary>Address of the enterprise bus TsInterface service for production signing: the ProductionBusAddress
        /// setting of this library's .dll.config, else the production host.</summary>
        public string ProductionBusAddress { get; set; } = Setting("ProductionBusAddress") ?? "https://connector.bus.example/TsInterface.svc";

        /// <summary>
        /// Reads appSettings from this library's own .dll.config (a COM host's configuration is not ours); null when the
        /// file or the key is missing.
        /// </summary>
        private static string Setting(string key)
        {
            var config = System.Configuration.ConfigurationManager.OpenExeConfiguration(typeof(WcfSLibConfiguration).Assembly.Location);
            var value = config.AppSettings.Settings[key]?.Value;
            return string.IsNullOrWhiteSpace(value) ? null : value;
        }

        [XmlIgnore]
        public LicenceSignValidationType SignServiceType
        {
            get
            {
                return (LicenceSignValidationType)Enum.Parse(typeof(LicenceSignValidationType), SignValidationServiceType);
            }
            set { SignValidationServiceType = value.ToString(); }
        }
    }
}
