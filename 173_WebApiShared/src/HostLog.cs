/*
 * Sends log calls of every level to one NLog logger named "SolraDex.AlyCE" and exposes its level
 * checks, which callers use to avoid building messages for disabled levels. Each write goes
 * through LogAction, which joins the message and the exception into one string and swallows any
 * error, so logging never throws to the caller.
 */
using System;
using NLog;

// ReSharper disable once CheckNamespace
namespace WebApi.Shared
{
    public static class HostLog
    {
        private static readonly Logger Logger = LogManager.GetLogger("SolraDex.AlyCE");

        public static void Warn(string message, Exception ex = null)
        {
            LogAction(NLog.LogLevel.Warn, message, ex);
        }

        public static void Fatal(string message, Exception ex = null)
        {
            LogAction(NLog.LogLevel.Fatal, message, ex);
        }

        public static void Error(string message, Exception ex = null)
        {
            LogAction(NLog.LogLevel.Error, message, ex);
        }

        public static void Debug(string message, Exception ex = null)
        {
            LogAction(NLog.LogLevel.Debug, message, ex);
        }

        public static void Info(string message, Exception ex = null)
        {
            LogAction(NLog.LogLevel.Info, message, ex);
        }

        public static void Trace(string message, Exception ex = null)
        {
            LogAction(NLog.LogLevel.Trace, message, ex);
        }

        public static bool IsTraceEnabled()
        {
            return Logger.IsTraceEnabled;
        }

        public static bool IsDebugEnabled()
        {
            return Logger.IsDebugEnabled;
        }

        public static bool IsInfoEnabled()
        {
            return Logger.IsInfoEnabled;
        }

        public static bool IsWarnEnabled()
        {
            return Logger.IsWarnEnabled;
        }

        public static bool IsErrorEnabled()
        {
            return Logger.IsErrorEnabled;
        }

        public static bool IsFatalEnabled()
        {
            return Logger.IsFatalEnabled;
        }

        private static Action<NLog.LogLevel, string, Exception> LogAction = (level, message, ex) =>
        {
            try
            {
                // The exception is appended as its ToString text; with no exception the message
                // just gets a trailing space.
                var msg = string.Format("{0} {1}", message, ex);
                Logger.Log(level, msg);
            }
            catch
            {
            }
        };

    }
}
