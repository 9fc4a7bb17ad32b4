/*
 * Opens a framework session as a fixed swagger_user for the given connection string, closes it on
 * disposal, and times the span between the two. The constructor builds the account and a
 * multi-database user configuration and asks the current SessionProviderManager for a session. It
 * throws if that session request returns any errors. Dispose destroys the current session and logs
 * the elapsed time with a running count shared by all instances.
 */
using System;
using System.Diagnostics;
using System.Threading;

using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.Common.Environment;
using SolraDex.AlyCE.Common.Messages;
using SolraDex.AlyCE.Shared.Diagnostics;
using System.Data.Common;
using System.Text;

namespace SolraDex.AlyCE.Services.Controllers.Metadata
{
    internal class SwaggerSessionHelper : IDisposable
    {
        /// <summary>
        /// Static, so it is shared by all instances and incremented once per Dispose; the log line
        /// reports how many disposals have happened so far.
        /// </summary>
        private static int _i;
        private readonly Stopwatch _w;

        public SwaggerSessionHelper(DbConnectionStringBuilder connectionString)
        {
            if (connectionString == null) throw new ArgumentNullException("connectionString");

            // Started before the session is created, so the logged time includes session creation.
            _w = Stopwatch.StartNew();

            var user = new UserAccount
            {
                UserName = "swagger_user",
                Password = "<PASSWORD>"
            };

            var config = new UserConfiguration((AlyCECulture)null)
            {
                TenantCode = "AlyanteNext",
                CompanyCode = "0",
                WorkingDate = DateTime.Now
            };

            // config and configuration refer to the same object, so the values set through the
            // interface reach CreateSession.
            IUserConfiguration configuration = config;
            configuration.IsMultiDb = true;
            configuration.ConnectionString = connectionString.ConnectionString;

            var sessionManager = SessionProviderManager.Current;
            var result = sessionManager.CreateSession(user, config);

            if (result.ContainsErrors)
            {
                var messages = result.MessageBag.TakeErrors();

                var sb = new StringBuilder();
                foreach (BaseMessage message in messages) sb.AppendLine(message.Description);
                var exceptionMessage = sb.ToString();

                // Each error description goes on its own line of the exception message; an
                // instance whose constructor throws is never returned, so Dispose does not run for
                // it.
                throw new Exception(exceptionMessage);
            }
        }

        public void Dispose()
        {
            try
            {
                var sp = SessionProviderManager.Current;
                if (sp != null) sp.DestroyCurrentSession();
            }
            finally
            {
                // Because this is in the finally block, the timer is stopped and the debug line
                // written even when destroying the session throws.
                _w.Stop();

                _i = Interlocked.Increment(ref _i);

                var log = FrameworkServices.FwLogger;
                if (log.IsDebugEnabled()) log.Debug("SwaggerSessionHelper: called '{0}' times => elapsed time = '{1}'", _i, _w.Elapsed);
            }
        }
    }
}
