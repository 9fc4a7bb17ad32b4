using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Threading;
using Domain.Tests;
using SolraDex.AlyCE.LongOperationEngine;
using SolraDex.Alyante.Biz.Test;
using SolraDex.Alyante.Test;
using Xunit;

namespace Query.Tests
{
    /// <summary>
    /// A long operation queued through the engine's Manager (validated, stored, enqueued) and run by
    /// the engine's worker, stage by stage, with the repository's SQL Server answered in memory.
    /// </summary>
    [Collection("Session")]
    public class LongOperationTests : IDisposable
    {
        private readonly string _folder = Path.Combine(Path.GetTempPath(), "QueryTests-" + Guid.NewGuid().ToString("N"));

        public LongOperationTests()
        {
            TestSession.Open();
            lock (ElaboraBiz.Stages) ElaboraBiz.Stages.Clear();
        }

        public void Dispose()
        {
            TestSession.Close();
            if (Directory.Exists(_folder)) Directory.Delete(_folder, true);
        }

        private LongOperation Queue(bool fallisci)
        {
            var output = new OutputConfigRequest { OutputPaths = new List<string> { _folder } };
            var started = Manager.Current.StartNewLongOperation("ElaboraBiz", true, false, "prova", new Elabora { Anno = 2024, Fallisci = fallisci }, null, null, output);
            Assert.True(started.IsEnqueued);
            Assert.Equal("mario", started.OperationStarted.StarterUserName);
            return started.OperationStarted;
        }

        private static void Run(LongOperation operation)
        {
            var worker = new WorkerTh(false);
            worker.RunWorkerAsync(operation);
            var watch = Stopwatch.StartNew();
            while (worker.IsBusy && watch.Elapsed < TimeSpan.FromSeconds(30)) Thread.Sleep(20);
            Assert.False(worker.IsBusy, "the worker did not finish");
        }

        /// <summary>The statuses written to FW_LongOperations for the operation, in order.</summary>
        private static int[] StatusesWritten(LongOperation operation)
        {
            return FakeDatabase.CommandsOn("[ExecutingStatus] = @ExecutingStatus")
                .Where(c => !c.CommandText.Contains("IF EXISTS") && operation.Id.OperationId.Equals(c.Parameter("Id")))
                .Select(c => (int)c.Parameter("ExecutingStatus")).ToArray();
        }

        private static string[] Traces(LongOperation operation, bool errorsOnly)
        {
            return FakeDatabase.CommandsOn("@TraceCode")
                .Where(c => operation.Id.OperationId.Equals(c.Parameter("LongOperationId")) && (!errorsOnly || Convert.ToBoolean(c.Parameter("IsError"))))
                .Select(c => (string)c.Parameter("TraceCode")).ToArray();
        }

        [Fact]
        public void LongOperation_IsQueuedAndRun_ThroughAllItsStages()
        {
            var operation = Queue(false);

            Run(operation);

            Assert.Equal(new[] { 1, 4, 5, 6, 7, 8, 9, 100 }, StatusesWritten(operation));
            Assert.Equal(ExecutingStatus.Finished, operation.ExecutingStatus);
            Assert.Equal(OperationResult.Success, operation.OperationResult);
            Assert.NotNull(operation.EndedTime);
            Assert.Equal(new[] { "Biz.Execute 2024", "Impl.Execute", "Impl.OutputIssue" }, ElaboraBiz.Stages);
            // The PDF that the implementation wrote is collected as the operation's output.
            Assert.Equal(Path.Combine(_folder, "elabora.pdf"), operation.Outputs.Single().OutputPath);
            Assert.Contains("LONG_OPERATION_COMPLETED", Traces(operation, false));
            Assert.Empty(Traces(operation, true));
        }

        [Fact]
        public void FailingLongOperation_EndsFinishedWithFailure_AndSkipsTheLaterStages()
        {
            var operation = Queue(true);

            Run(operation);

            Assert.Equal(new[] { 1, 4, 5, 100 }, StatusesWritten(operation));
            Assert.Equal(ExecutingStatus.Finished, operation.ExecutingStatus);
            Assert.Equal(OperationResult.Failure, operation.OperationResult);
            Assert.Equal(new[] { "Biz.Execute 2024" }, ElaboraBiz.Stages);
            Assert.Equal(new[] { "CUSTOM_EXECUTE_EXCEPTION" }, Traces(operation, true));
        }

        private sealed class UnstartableWorker : Worker
        {
            public override void RunWorkerAsync(LongOperation operation) { throw new InvalidOperationException("no thread"); }
            public override bool IsBusy { get { return false; } }
        }

        private sealed class OneWorkerPool : WorkingPool
        {
            public OneWorkerPool() : base(1) { }
            protected override Worker CreateWorker() { return new UnstartableWorker(); }
        }

        [Fact]
        public void WorkerThatFailsToStart_GivesItsSlotBack()
        {
            var operation = Queue(false);
            var insert = FakeDatabase.CommandsOn("@ExecutorUserAccount").First();
            FakeDatabase.Answer("FW_LongOperations", new object[] { "Id:Guid", "BizName", "ExecutorUserAccount", "ExecutorUserConfig" },
                new object[] { operation.Id.OperationId, "ElaboraBiz", insert.Parameter("ExecutorUserAccount"), insert.Parameter("ExecutorUserConfig") });
            var pool = new OneWorkerPool();
            typeof(WorkingPool).GetMethod("Initialize", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(pool, null);
            var executorType = typeof(Manager).Assembly.GetType("SolraDex.AlyCE.LongOperationEngine.ExecutorManager");
            var executor = executorType.GetProperty("Current", BindingFlags.NonPublic | BindingFlags.Static).GetValue(null);
            foreach (var name in new[] { "_highPriorityWorkerPool", "_lowPriorityWorkerPool" })
                executorType.GetField(name, BindingFlags.NonPublic | BindingFlags.Instance).SetValue(executor, pool);

            var error = Assert.Throws<TargetInvocationException>(() => executorType.GetMethod("InternalTryDequeWork", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(executor, null));

            Assert.Equal("no thread", error.InnerException.Message);
            Assert.True(pool.HasFreeSlot());
        }

        [Fact]
        public void ExclusiveRequest_IsRefused_WhileAnotherOperationOfTheBizRuns()
        {
            FakeDatabase.Answer("FW_LongOperations", new object[] { "Id:Guid", "BizName", "ExecutingStatus:Int32", "IsExclusiveExecutionRequest:Boolean" },
                new object[] { Guid.NewGuid(), "ElaboraBiz", (int)ExecutingStatus.Running_CustomExecute, false });

            var refused = Manager.Current.StartNewLongOperation("ElaboraBiz", true, true, "esclusiva", new Elabora { Anno = 2024 }, null, null, null);

            Assert.False(refused.IsEnqueued);
            Assert.Empty(FakeDatabase.CommandsOn("INSERT"));
        }
    }
}
