/*
 * Static logging hook: Warn, Error, Debug and Info each pass their level, message and optional
 * exception to LogAction, whose default discards them.
 */
using System;

namespace Dispatcher.Net
{
	public class HostLog
	{
		public static LogLevel Level = LogLevel.Info;
		/// <summary>
		/// Assign this to route log output; these methods call it without comparing against Level.
		/// </summary>
		public static Action<LogLevel, string, Exception> LogAction = (level, message, ex) => {};
        
        public static void Warn(string message, Exception ex = null)
        {
		 	LogAction.Invoke(LogLevel.Warn, message, ex);
        }

        public static void Error(string message, Exception ex = null)
        {
		 	LogAction.Invoke(LogLevel.Error, message, ex);
        }

        public static void Debug(string message, Exception ex = null)
        {
		 	LogAction.Invoke(LogLevel.Debug, message, ex);
        }

        public static void Info(string message, Exception ex = null)
        {
		 	LogAction.Invoke(LogLevel.Info, message, ex);
        }
        
	}
}
