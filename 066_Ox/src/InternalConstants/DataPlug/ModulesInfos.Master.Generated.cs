namespace Ox.InternalConstants.DataPlug {
    using System;
    using System.ComponentModel;
    using System.Xml.Serialization;

    ///<Summary>
    /// Description of the Ox.InternalConstants.DataPlug.ModulesInfos class
    ///</Summary>
#if DATAPLUG
    static class ModulesInfos
#else
    internal static class ModulesInfos
#endif
    {
        #region Data

        public const string cst_cielAppId = "YOUR_CIEL_APP_ID";
        public const string cst_EBPAppId = "YOUR_EBP_APP_ID";
        public const string cst_OpenScriptAppId = "YOUR_OPENSCRIPT_APP_ID";
        public const string cst_PieElectronicAppId = "YOUR_PIELECTRONIC_APP_ID";
        public const string cst_SageBEAppId = "YOUR_SAGE_BE_APP_ID";
        public const string cst_SageFR77AppId = "YOUR_SAGE_FR77_APP_ID";
        public const string cst_SageFR80AppId = "YOUR_SAGE_FR80_APP_ID";
        public const string cst_SageUK2014AppId = "YOUR_SAGE_UK_APP_ID";
        public const string cst_SageUK2015AppId = "YOUR_SAGE_UK_APP_ID";
        public const string cst_SageUK2016AppId = "YOUR_SAGE_UK_APP_ID";
        public const string cst_Sage200AppId = "YOUR_SAGE_200_APP_ID";
        public const string cst_SageUK2013AppId = "YOUR_SAGE_UK_APP_ID";
        public const string cst_DataplugAppId = "YOUR_DATAPLUG_APP_ID";
        public const string cst_ConsoleAppId = "YOUR_CONSOLE_APP_ID";
        public const string cst_Sage71AppId = "YOUR_SAGE_71_APP_ID";
        public const string cst_SageMuranoAppId = "YOUR_SAGE_MURANO_APP_ID";
        public const string cst_SageMuranoOnline = "YOUR_SAGE_MURANO_ONLINE_APP_ID";

        public const string Cst_CielPlugin = "a0d969dd-d881-4bfd-b9c3-3e9f4aa6d1c1";
        public const string Cst_PIElectroniquePlugin = "7a8b9635-91b2-4776-bfa8-33e7be0b9d0e";
        public const string Cst_SageFRBOPlugin_7_1 = "7f6bea95-28a3-4ed4-9f6d-ab754945311f";
        public const string Cst_SageFRBOPlugin_7_7 = "f607150c-2b48-4a2e-91a4-581e415b497a";
        public const string Cst_SageFRBOPlugin_8_0 = "47875D97-CE96-47CA-816C-64DC45937B27";
        public const string Cst_SageUK2013Plugin = "F2B6ACBD-CD8E-4096-BAC9-14E74812FEE7";
        public const string Cst_SageUK2014Plugin = "BE6AE00F-F860-402B-80E3-0DD0F46E36FE";
        public const string Cst_SageUK2015Plugin = "E7F93940-D182-4E70-9EE5-B50A662E4C0D";
        public const string Cst_SageUK2016Plugin = "2F412E9A-1DB9-4AFA-A9B4-D1129BD94D55";
        public const string Cst_SageMuranoPlugin = "7a1808ac-b6fe-498d-9a62-38d4d321f29f";
        public const string Cst_SageBEPlugin = "12aae26d-4d77-4823-8a99-36d5ce38eb8a";
        public const string Cst_SageUK200Plugin = "6b424009-3232-4078-b0a0-c938506b1c92";
        public const string Cst_EBPPlugin = "9630f896-379d-438d-9c37-1cc91c173b66";
        public const string Cst_OpenScriptlugin = "059bb7ef-64b9-4ae4-80a3-4d20f053a2f0";
        public const string Cst_SageMuranoOnlinePlugin = "304eefa0-63b7-451e-bdaa-05e8237cd2d1";
        private static readonly Guid _CielPlugin = new Guid(Cst_CielPlugin);
        private static readonly Guid piElectroniquePlugin = new Guid(Cst_PIElectroniquePlugin);
        private static readonly Guid sageFRBOPlugin_7_1 = new Guid(Cst_SageFRBOPlugin_7_1);
        private static readonly Guid sageFRBOPlugin_7_7 = new Guid(Cst_SageFRBOPlugin_7_7);
        private static readonly Guid sageFRBOPlugin_8_0 = new Guid(Cst_SageFRBOPlugin_8_0);
        private static readonly Guid _SageUK2013Plugin = new Guid(Cst_SageUK2013Plugin);
        private static readonly Guid _SageUK2014Plugin = new Guid(Cst_SageUK2014Plugin);
        private static readonly Guid _SageUK2015Plugin = new Guid(Cst_SageUK2015Plugin);
        private static readonly Guid _SageUK2016Plugin = new Guid(Cst_SageUK2016Plugin);
        private static readonly Guid sageMuranoPlugin = new Guid(Cst_SageMuranoPlugin);
        private static readonly Guid sageBEPlugin = new Guid(Cst_SageBEPlugin);
        private static readonly Guid sageUK200Plugin = new Guid(Cst_SageUK200Plugin);
        private static readonly Guid ebpPlugin = new Guid(Cst_EBPPlugin);
        private static readonly Guid openScriptPlugin = new Guid(Cst_OpenScriptlugin);
        private static readonly Guid sageMuranoOnlinePlugin = new Guid(Cst_SageMuranoOnlinePlugin);
        #endregion
        #region Contructor and Destructor
        #endregion
        #region Properties

        public static Guid CielPlugin
        {
            get
            {
                return _CielPlugin;
            }
        }
        public static Guid PiElectroniquePlugin
        {
            get
            {
                return piElectroniquePlugin;
            }
        }

        public static Guid SageFRBOPlugin_7_1
        {
            get
            {
                return sageFRBOPlugin_7_1;
            }
        }

        public static Guid SageFRBOPlugin_7_7
        {
            get
            {
                return sageFRBOPlugin_7_7;
            }
        }

        public static Guid SageFRBOPlugin_8_0
        {
            get
            {
                return sageFRBOPlugin_8_0;
            }
        }

        public static Guid SageUK2013Plugin
        {
            get
            {
                return _SageUK2013Plugin;
            }
        }
        public static Guid SageUK2014Plugin
        {
            get
            {
                return _SageUK2014Plugin;
            }
        }
        public static Guid SageUK2015Plugin
        {
            get
            {
                return _SageUK2015Plugin;
            }
        }
        public static Guid SageUK2016Plugin
        {
            get
            {
                return _SageUK2016Plugin;
            }
        }
        public static Guid SageMuranoPlugin
        {
            get
            {
                return sageMuranoPlugin;
            }
        }
        public static Guid SageBEPlugin
        {
            get
            {
                return sageBEPlugin;
            }
        }
        public static Guid SageUK200Plugin
        {
            get
            {
                return sageUK200Plugin;
            }
        }
        public static Guid EBPPlugin
        {
            get
            {
                return ebpPlugin;
            }
        }
        public static Guid OpenScriptPlugin
        {
            get
            {
                return openScriptPlugin;
            }
        }

        public static Guid SageMuranoOnlinePlugin
        {
            get
            {
                return sageMuranoOnlinePlugin;
            }
        }
        #endregion
        #region Methods
        #endregion
        #region Virtual methods
        #endregion
        #region Private Methods
        #endregion
        #region Help Methods
        #endregion // Help Methods
        #region IComparable Members
        #endregion // IComparable Members
        #region IEquatable Members
        #endregion // IEquatable Members
    }

}
