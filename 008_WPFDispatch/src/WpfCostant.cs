using System;

namespace WPF_Dispatch
{
    /// <summary>
    /// DefaultRdpPort and DefaultWsPort are mutable statics, unlike the readonly defaults, so any
    /// code can change them at runtime. 3389 is the standard RDP port.
    /// </summary>
    class WpfCostant
    {
        /// <summary>
        /// Nome mutex server SDA
        /// </summary>
        public static readonly string EwhName = "ONLY_ONE_VBR_NET";
        public static readonly string MtxServerVbrName = "MUTEX_SERVER_RDP";

        /// <summary>
        /// Default External IPAddress
        /// </summary>
        public readonly static string DefExtIp = "0.0.0.0";
        /// <summary>
        /// Default External port
        /// </summary>
        public readonly static UInt16 DefExtPort = 9990;
        /// <summary>
        /// Default Internal
        /// </summary>
        public readonly static string DefIntIp = "127.0.0.1";
        /// <summary>
        /// Default Internal port
        /// </summary>
        public readonly static UInt16 DefIntPort = 9991;
        /// <summary>
        /// Default concurrent connection
        /// </summary>
        public readonly static Int16 DefMaxconn = 100;
        
        public static int DefaultRdpPort = 3389;

        public static int DefaultWsPort = 8008;
    }
}
