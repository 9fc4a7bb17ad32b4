using System;
using System.Linq;
using Kernel.Tests;
using NLog;
using NLog.Config;
using NLog.Targets;
using SolraDex.AlyCE.BuiltinStartUp;
using SolraDex.AlyCE.Common.Authentication;
using Xunit;

namespace Utilities.Tests
{
    [CollectionDefinition("Session", DisableParallelization = true)]
    public class SessionCollection
    {
    }

    /// <summary>
    /// Test helper: a framework session opened by 123's SessionUtils on the in-memory SQL Server
    /// provider (connection "AlyCETest" of App.config), and the framework log kept in memory.
    /// </summary>
    public abstract class SessionTestBase : IDisposable
    {
        protected static readonly object[] UserColumns = { "UserId:Int32", "IsAdmin:Int32", "Id:Int32", "Code", "Description", "LangCode" };

        protected readonly MemoryTarget Log = new MemoryTarget { Layout = "${level}|${message}" };

        protected SessionTestBase()
        {
            FakeDatabase.Install();
            FakeDatabase.Reset();
            var configuration = new LoggingConfiguration();
            configuration.AddRuleForAllLevels(Log);
            LogManager.Configuration = configuration;
        }

        public virtual void Dispose()
        {
            SessionUtils.SessionTerminate();
            LogManager.Configuration = null;
        }

        protected static void OpenSession(string companyCode = "1")
        {
            FakeDatabase.Answer("FW07_APPUSER", UserColumns, new object[] { 12, 1, 3, "ADM", "Amministratori", "en" });
            SessionUtils.SessionInitialize("mario", "secret", null, companyCode, "AlyCETest", null);
        }

        protected bool Logged(string level, string text)
        {
            return Log.Logs.Any(l => l.StartsWith(level + "|") && l.Contains(text));
        }
    }
}
