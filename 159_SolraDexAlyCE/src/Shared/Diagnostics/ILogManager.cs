using System;

namespace SolraDex.AlyCE.Shared.Diagnostics
{
    /// <summary>
    /// Gestore della scrittura di log da parte dell'applicativo.
    /// I metodi ILogManager sono thread-safe
    /// </summary>
    public interface ILogManager
    {
        /// <summary>
        /// Each Is...Enabled check lets callers skip building costly arguments when that level is
        /// off.
        /// </summary>
        bool IsTraceEnabled();
        /// <summary>
        /// The args are passed to str as format arguments, so literal braces in str may need
        /// escaping.
        /// </summary>
        void Trace(string str, params object[] args);
        bool IsDebugEnabled();
        void Debug(string str, params object[] args);
        bool IsInfoEnabled();
        void Info(string str, params object[] args);
        bool IsWarnEnabled();
        void Warn(string str, params object[] args);
        bool IsErrorEnabled();
        /// <summary>
        /// The Exception overloads log the exception itself, with no message text.
        /// </summary>
        void Error(Exception ex);
        void Error(string str, params object[] args);
        bool IsFatalEnabled();
        void Fatal(Exception ex);
        void Fatal(string str, params object[] args);
    }
}
