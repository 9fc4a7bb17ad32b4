/*
 * Writes timestamped, level-tagged lines to a log file whose path and threshold come from the Env
 * configuration at construction. Every public method picks a level and calls Append, and the
 * exception overloads add the formatted error text on a new line.
 */
using System;
using System.IO;

namespace SolraDex.Alyante.TSIDclient
{
    public class Log4netAdapter
    {
        public Log4netAdapter()
        {
            _logLevel = Singleton<Env>.Instance.Configuration.Log4NetDebugLevel;
            _logFileName = Singleton<Env>.Instance.ServiceLogFullName;
        }

        LicenceLogLevel _logLevel;
        string _logFileName;

        private void Append(string message, LicenceLogLevel level)
        {
            // Only messages whose level compares at or above the configured threshold are written,
            // and lower ones are dropped.
            if (_logLevel <= level)
            {
                // Any failure opening or writing the file is swallowed, so logging never throws
                // into the caller.
                try
                {
                    using (StreamWriter sw = new StreamWriter(_logFileName, append: true))
                    {
                        // The level name is padded to six characters, so "Info" becomes "Info  "
                        // and the arrows line up.
                        sw.WriteLine($"{DateTime.Now} : {level.ToString().PadRight(6, ' ')} => {message}");
                    }
                }
                catch
                {
                }
            }
        }

        public void Info(string message)
        {
            Append(message, LicenceLogLevel.Info);
        }

        public void Debug(string message)
        {
            Append(message, LicenceLogLevel.Debug);
        }

        public void Fatal(string message, Exception e)
        {
            Append(message + Environment.NewLine + ExcHelper.FormatFullErrMessages(e), LicenceLogLevel.Fatal);
        }

        public void Fatal(string message)
        {
            Append(message, LicenceLogLevel.Fatal);
        }

        public void Error(string message, Exception e)
        {
            Append(message + Environment.NewLine + ExcHelper.FormatFullErrMessages(e), LicenceLogLevel.Error);
        }

        public void Error(string message)
        {
            Append(message, LicenceLogLevel.Error);
        }
    }
}
