/*
 * Routes the library's log calls through the replaceable LogAction delegate. It joins the message
 * and exception into one text and writes it to the static Logger when one is set, otherwise to the
 * console.
 */
#region using directives

using System;
using NLog;

#endregion

namespace LoadBalancer.Net
{
	internal class HostLog
	{
		internal static Logger Logger;

		/// <summary>
		/// Any exception raised while logging is swallowed, so a logging call does not throw to its
		/// caller.
		/// </summary>
		internal static Action<LogLevel, string, Exception> LogAction = (level, message, ex) =>
			{
				try
				{
					var txt = $"{message} {ex}";
					if (Logger != null)
						Logger.Log(level, txt);
					else
					{
						Console.WriteLine(txt);
					}
				}
				catch
				{
					// ignored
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
