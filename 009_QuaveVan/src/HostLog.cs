/*
 * Routes warning, error, debug and info messages through one shared delegate that writes them to a
 * static NLog logger.
 */
using System;
using NLog;

namespace QuaveVan
{
    public class HostLog
    {
        /// <summary>
        /// Must be assigned before any logging; while it is null the call throws inside the
        /// delegate and the message is dropped.
        /// </summary>
        public static  Logger Logger;

        internal static Action<LogLevel, string, Exception> LogAction =
            (level, message, ex) =>
            {
                // Any failure while formatting or writing is swallowed, so logging errors never
                // reach the caller.
                try
                {
                    // A null exception interpolates as empty, leaving only the message followed by
                    // a trailing space.
                    var msg = $"{message} {ex}";
                    Logger.Log(level, $"{msg}");
                }
                catch
                {
                }
            };

        internal static void Warn(string message, Exception ex = null)
        {
            LogAction(LogLevel.Warn, message, ex);
        }

        internal static void Error(string message, Exception ex = null)
        {
            LogAction(LogLevel.Error, message, ex);
        }

        internal static void Debug(string message, Exception ex = null)
        {
            LogAction(LogLevel.Debug, message, ex);
        }

        internal static void Info(string message, Exception ex = null)
        {
            LogAction(LogLevel.Info, message, ex);
        }
    }
}
