using System;
using Kernel.Tests;
using SolraDex.AlyCE.BuiltinStartUp;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace Descriptor.Tests
{
    /// <summary>
    /// Test helper: the framework session the editor opens at start (123's SessionUtils), on the
    /// in-memory SQL Server provider (connection "AlyCETest" of App.config); the metadata tables
    /// the descriptor provider reads are answered with <see cref="FakeDatabase.Answer"/>.
    /// </summary>
    public abstract class SessionTestBase : IDisposable
    {
        protected SessionTestBase()
        {
            FakeDatabase.Install();
            FakeDatabase.Reset();
            FakeDatabase.Answer("FW07_APPUSER", new object[] { "UserId:Int32", "IsAdmin:Int32", "Id:Int32", "Code", "Description", "LangCode" },
                                new object[] { 12, 1, 3, "ADM", "Amministratori", "en" });
            SessionUtils.SessionInitialize("mario", "secret", null, "1", "AlyCETest", null);
        }

        public virtual void Dispose()
        {
            SessionUtils.SessionTerminate();
        }
    }
}
