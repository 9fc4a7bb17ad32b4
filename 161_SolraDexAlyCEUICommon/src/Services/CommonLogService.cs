/*
 * Adapts the logger from LogManager.Current to ILogManager. Level checks pass straight through.
 * Each message call turns a null args array into an empty one and uses the wrapped logger's
 * message-only overload when there are no arguments, and the formatting overload otherwise. Null
 * exceptions are dropped rather than forwarded.
 */
using System;

using SolraDex.AlyCE.Common.Diagnostics;
using SolraDex.AlyCE.Shared.Diagnostics;

namespace SolraDex.AlyCE.UI.Common.Services
{

	public class CommonLogService : ILogManager
	{
		private readonly ILogManager _logger;

		/// <summary>
		/// The logger is read once here, so a later change to LogManager.Current does not reach an
		/// existing instance; LogService holds the shared one.
		/// </summary>
		protected internal CommonLogService()
		{
			_logger = LogManager.Current;
		}

		public bool IsTraceEnabled()
		{
			return _logger.IsTraceEnabled();
		}

		/// <summary>
		/// Trace output goes to the wrapped logger's Debug methods, so it is gated and written at
		/// debug level.
		/// </summary>
		public void Trace(string str, params object[] args)
		{
			// Example: Trace("x", null) passes a null array, which becomes empty, so Debug("x") is
			// called.
			args = args ?? new object[] { };

			if (args.Length == 0)
			{
				_logger.Debug(str);
				return;
			}

			_logger.Debug(str, args);
		}

		public bool IsDebugEnabled()
		{
			return _logger.IsDebugEnabled();
		}

		public void Debug(string str, params object[] args)
		{
			args = args ?? new object[] { };

			if (args.Length == 0)
			{
				_logger.Debug(str);
				return;
			}

			_logger.Debug(str, args);
		}

		public bool IsInfoEnabled()
		{
			return _logger.IsInfoEnabled();
		}

		public void Info(string str, params object[] args)
		{
			args = args ?? new object[] { };

			if (args.Length == 0)
			{
				_logger.Info(str);
				return;
			}

			_logger.Info(str, args);
		}

		public bool IsWarnEnabled()
		{
			return _logger.IsWarnEnabled();
		}

		public void Warn(string str, params object[] args)
		{
			args = args ?? new object[] { };

			if (args.Length == 0)
			{
				_logger.Warn(str);
				return;
			}

			_logger.Warn(str, args);
		}

		public bool IsErrorEnabled()
		{
			return _logger.IsErrorEnabled();
		}

		/// <summary>
		/// A null exception is ignored rather than passed on, and Fatal(Exception) does the same.
		/// </summary>
		public void Error(Exception ex)
		{
			if(ex == null)
			{
				return;
			}

			_logger.Error(ex);
		}

		public void Error(string str, params object[] args)
		{
			args = args ?? new object[] { };

			if (args.Length == 0)
			{
				_logger.Error(str);
				return;
			}

			_logger.Error(str, args);
		}

		public bool IsFatalEnabled()
		{
			return _logger.IsFatalEnabled();
		}

		public void Fatal(Exception ex)
		{
			if (ex == null)
			{
				return;
			}

			_logger.Fatal(ex);
		}

		public void Fatal(string str, params object[] args)
		{
			args = args ?? new object[] { };

			if (args.Length == 0)
			{
				_logger.Fatal(str);
				return;
			}

			_logger.Fatal(str, args);
		}
	}
}
