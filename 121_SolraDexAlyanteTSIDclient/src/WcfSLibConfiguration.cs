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

        /// <summary>Address of the enterprise bus TsInterface service for stage signing.</summary>
        public string StageBusAddress { get; set; } = "https://con-stage.bus.example/TsInterface.svc";

        /// <summary>Address of the enterprise bus TsInterface service for production signing.</summary>
        public string ProductionBusAddress { get; set; } = "https://connector.bus.example/TsInterface.svc";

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
