using NLog;

namespace DorviTia
{
    /// <summary>
    /// Shared NLog logger; every class in the bridge writes under the one "DorviTia" logger name.
    /// </summary>
    class Logger
    {
        public static NLog.Logger Log = NLog.LogManager.GetLogger("DorviTia");
    }
}
