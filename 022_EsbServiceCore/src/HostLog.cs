/*
 * Static logging facade: Warn, Error, Debug and Info pass their level, message and optional
 * exception to the replaceable LogAction, whose default writes through NLog.
 */
using System;
using NLog;

namespace EsbServiceCore
{
	public enum LogLevel
	{
		Debug = 0,
		Info = 1,
		Warn = 2,
		Error = 3,
	}
	
    public class HostLog
	{
		/// <summary>
		/// The logger is named after the app domain's friendly name up to its first dot, e.g.
		/// Host.Service.exe gives Host.
		/// </summary>
		private static Logger _logger = NLog.LogManager.GetLogger(AppDomain.CurrentDomain.FriendlyName.Split('.')[0]);
		
		public static LogLevel Level = LogLevel.Info;
		
		public static Action<NLog.LogLevel, string, Exception> LogAction = (NLog.LogLevel level, string message, Exception ex) => {
			try
			{
				// A null exception interpolates as empty text, leaving only a trailing space; any
				// exception thrown while logging is swallowed so it never reaches the caller.
				string em = $"{message} {ex}";
				_logger.Log(level, em);
			}
			catch { }
		};
		
		public static void Warn(string message, Exception ex = null)
		{
			LogAction(NLog.LogLevel.Warn, message, ex);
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
	}	
}
