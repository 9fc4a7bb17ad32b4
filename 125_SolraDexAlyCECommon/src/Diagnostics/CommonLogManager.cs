/*
 * Adapts NLog to ILogManager through two shared instances, one writing to the "SolraDex.AlyCE"
 * logger and one to "SolraDex.Alyante", both built once by the static constructor. Each level
 * pairs an Is...Enabled check, which forwards NLog's flag, with message methods that normalize a
 * null argument array and choose between NLog's plain and argument-taking overloads. The static
 * LogManager class exposes the application instance as Current.
 */
using NLog;
using System;
using SolraDex.AlyCE.Shared.Diagnostics;

namespace SolraDex.AlyCE.Common.Diagnostics
{
    public class CommonLogManager : ILogManager
    {
        static CommonLogManager()
        {
            FrameworkInstance = new CommonLogManager("SolraDex.AlyCE");
            ApplicationInstance = new CommonLogManager("SolraDex.Alyante");
        }

        public static readonly ILogManager FrameworkInstance;
        public static readonly ILogManager ApplicationInstance;

        readonly Logger _logger;
        /// <summary>
        /// The constructor is private, so the two static instances are the only ones; a null or
        /// empty name throws ArgumentNullException.
        /// </summary>
        CommonLogManager(string loggerName)
        {
            if (string.IsNullOrEmpty(loggerName))
                throw new ArgumentNullException("loggerName");

            _logger = NLog.LogManager.GetLogger(loggerName);
        }

        #region ILogManager Members

        public bool IsTraceEnabled()
        {
            return _logger.IsTraceEnabled;
        }

        public void Trace(string str, params object[] args)
        {
            // A caller passing null explicitly as the params argument arrives here with a null
            // array, so it becomes an empty one before Length is read.
            args = args ?? new object[] {};
            // With no arguments the message goes to the single-string overload instead of the
            // overload that takes an argument array.
            if (args.Length == 0)
                _logger.Trace(str);
            else
                _logger.Trace(str, args);
        }

        public bool IsDebugEnabled()
        {
            return _logger.IsDebugEnabled;
        }

        public void Debug(string str, params object[] args)
        {
            args = args ?? new object[] { };
            if (args.Length == 0)
                _logger.Debug(str);
            else
                _logger.Debug(str, args);
        }

        public bool IsInfoEnabled()
        {
            return _logger.IsInfoEnabled;
        }

        public void Info(string str, params object[] args)
        {
            args = args ?? new object[] { };
            if (args.Length == 0)
                _logger.Info(str);
            else
                _logger.Info(str, args);
        }

        public bool IsWarnEnabled()
        {
            return _logger.IsWarnEnabled;
        }

        public void Warn(string str, params object[] args)
        {
            args = args ?? new object[] { };
            if (args.Length == 0)
                _logger.Warn(str);
            else
                _logger.Warn(str, args);
        }

        public bool IsErrorEnabled()
        {
            return _logger.IsErrorEnabled;
        }

        public void Error(Exception ex)
        {
            // A null exception is ignored and nothing is logged; Fatal(Exception) behaves the same
            // way.
            if (ex == null)
                return;

            _logger.Error<Exception>(ex);
        }

        public void Error(string str, params object[] args)
        {
            args = args ?? new object[] { };
            if (args.Length == 0)
                _logger.Error(str);
            else
                _logger.Error(str, args);
        }

        public bool IsFatalEnabled()
        {
            return _logger.IsFatalEnabled;
        }

        public void Fatal(Exception ex)
        {
            if (ex == null)
                return;

            _logger.Fatal<Exception>(ex);
        }

        public void Fatal(string str, params object[] args)
        {
            args = args ?? new object[] { };
            if (args.Length == 0)
                _logger.Fatal(str);
            else
                _logger.Fatal(str, args);
        }

        #endregion
    }

    /// <summary>
    /// Progetzion per <see cref="ILogManager"/>
    /// </summary>
    public static class LogManager
    {
        [Obsolete("Usare SolraDex.AlyCE.Services.FrameworkServices.Logger", false)]
        public static readonly ILogManager Current;

        static LogManager()
        {
            // Current is the application logger, not the framework one.
            Current = CommonLogManager.ApplicationInstance;
        }

    }
}
