using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;
using System.Threading.Tasks;
using SolraDex.AlyCE.ProjectGenerator.CodeGeneration.GenerationOptions;
using SolraDex.AlyCE.ProjectGenerator.Config;
using SolraDex.AlyCE.ProjectGenerator.Model;
using QuikGraph;
using SolraDex.AlyCE.ProjectGenerator.Model.Dependency;
using SolraDex.AlyCE.ProjectGenerator.Model.MsBuild;
using SolraDex.AlyCE.ProjectGenerator.Services;
using SolraDex.AlyCE.ProjectGenerator.UnitTesting.Contracts;
using SolraDex.AlyCE.ProjectGenerator.UnitTesting.Data;
using SolraDex.AlyCE.ProjectGenerator.Workflows;
using Xunit;

namespace DevTools.Tests
{
    /// <summary>
    /// The steps of a generation run around the code: the unit test results, the report mail, the
    /// source control and the build order.
    /// </summary>
    [Collection("Session")]
    public class GeneratorStepsTests
    {
        private const string Trx = @"<?xml version=""1.0"" encoding=""UTF-8""?>
<TestRun id=""0d7e45a1-0000-0000-0000-000000000000"" xmlns=""http://microsoft.com/schemas/VisualStudio/TeamTest/2010"">
  <Results>
    <UnitTestResult testId=""11111111-1111-1111-1111-111111111111"" testName=""Read_Order"" outcome=""Passed"" duration=""00:00:01.5000000"" />
    <UnitTestResult testId=""22222222-2222-2222-2222-222222222222"" testName=""Validate_Order"" outcome=""Failed"" duration=""00:00:00.2500000"">
      <Output><ErrorInfo><Message>Entity contains 1 errors</Message><StackTrace>at OrdineBizTest.Validate_Order()</StackTrace></ErrorInfo></Output>
    </UnitTestResult>
  </Results>
  <TestDefinitions>
    <UnitTest name=""Read_Order"" id=""11111111-1111-1111-1111-111111111111"">
      <TestCategory><TestCategoryItem TestCategory=""PerformanceSensitive"" /></TestCategory>
      <TestMethod codeBase=""SolraDex.Alyante.Test.Tests.dll"" className=""SolraDex.Alyante.Test.Tests.OrdineBizTest, SolraDex.Alyante.Test.Tests"" name=""Read_Order"" />
    </UnitTest>
    <UnitTest name=""Validate_Order"" id=""22222222-2222-2222-2222-222222222222"">
      <TestMethod codeBase=""SolraDex.Alyante.Test.Tests.dll"" className=""SolraDex.Alyante.Test.Tests.OrdineBizTest, SolraDex.Alyante.Test.Tests"" name=""Validate_Order"" />
    </UnitTest>
  </TestDefinitions>
</TestRun>";

        private static string WriteTemp(string name, string text)
        {
            var folder = Path.Combine(Path.GetTempPath(), "k6steps_" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(folder);
            var file = Path.Combine(folder, name);
            File.WriteAllText(file, text);
            return file;
        }

        private static ITestResult[] Parse(string trxFile)
        {
            var parser = Generator.New("SolraDex.AlyCE.ProjectGenerator.UnitTesting.Executors.MsTest.MsTestResultParser", trxFile);
            return ((System.Collections.IEnumerable)Generator.Call(parser, "ParseTestResults")).Cast<ITestResult>().ToArray();
        }

        private static TestSuite StoredRun(ITestResult[] results)
        {
            var project = new MsbuildProjectInfo("SolraDex.Alyante.Test.Tests.csproj", "SolraDex.Alyante.Test.Tests", "SolraDex.Alyante.Test.Tests",
                new string[0], new string[0], true, "SolraDex.Alyante.Test.Tests.dll")
            {
                BuildStatus = new ProjectBuildStatus { HasBuilt = true, Errors = new string[0], Warnings = new[] { "CS0168" } }
            };
            var suiteResult = (ITestSuiteResult)Generator.New("SolraDex.AlyCE.ProjectGenerator.UnitTesting.Executors.MsTest.MsTestSuiteResult", project, results);
            return (TestSuite)Generator.Call(typeof(TestRepository), "CreateTestSuite", new[] { project }, new[] { suiteResult }, new DateTime(2024, 5, 6, 7, 8, 9));
        }

        [Fact]
        public void TestResultFile_IsReadAndStoredAsRun()
        {
            var results = Parse(WriteTemp("run.trx", Trx));

            Assert.Equal(2, results.Length);
            Assert.Equal(TestOutcome.Passed, results[0].Outcome);
            Assert.Equal(TimeSpan.FromSeconds(1.5), results[0].ElapsedTime);
            Assert.Equal("PerformanceSensitive", results[0].Definition.TestTraits.Single().Name);
            Assert.Equal(TestOutcome.Failed, results[1].Outcome);
            Assert.Equal("Entity contains 1 errors", results[1].Output.Message);
            Assert.Equal("at OrdineBizTest.Validate_Order()", results[1].Output.Exception);

            var run = StoredRun(results);
            Assert.Equal("Run 20240506.070809", run.Name);
            var project = run.Projects.Single();
            Assert.True(project.BuildStatus.HasBuilt);
            Assert.Equal(1, project.BuildStatus.WarningCount);
            Assert.Equal(new[] { "Read_Order", "Validate_Order" }, project.TestCases.Select(t => t.Name));
            Assert.Equal("SolraDex.Alyante.Test.Tests.OrdineBizTest, SolraDex.Alyante.Test.Tests", project.TestCases.First().Detail.FullClassName);
        }

        [Fact]
        public void TestResultFile_WithUnknownOutcome_IsRejected()
        {
            var file = WriteTemp("bad.trx", Trx.Replace("outcome=\"Passed\"", "outcome=\"Exploded\""));

            Assert.Throws<ArgumentException>(() => Parse(file));
        }

        [Fact]
        public void BuiltProjectsRules_PlotTheShareOfTheSuitesProjects()
        {
            var built = new TestProject { BuildStatus = new ProjectBuildResult { HasBuilt = true } };
            for (var i = 0; i < 10; i++) built.TestCases.Add(new TestCase());
            var suite = new TestSuite { Projects = { built, new TestProject() } };

            Assert.Equal(50, new SolraDex.AlyCE.ProjectGenerator.Statistics.StatisticsRules.BuiltProjectsStatisticsRule().YaxisSelector(suite));
            Assert.Equal(50, new SolraDex.AlyCE.ProjectGenerator.Statistics.StatisticsRules.NotBuiltProjectsStatisticsRule().YaxisSelector(suite));
        }

        [Fact]
        public void ReportMail_IsComposedAndSentToTheSmtpServerOfTheSettings()
        {
            using (var server = new SmtpRecorder())
            using (GenerationContextScopeBuilder.CreateScope(new AggregateOptions { GenerateCode = true, DisableTfsIntegration = true }, new RecordingOutputManager()))
            {
                ApplicationOptions.Messaging.ServerPort = server.Port;
                var context = Generator.Type("SolraDex.AlyCE.ProjectGenerator.Model.Context.GenerationContext").GetProperty("Current").GetValue(null);
                Generator.Call(context, "SetProperty", "StartTime", DateTime.Now.AddMinutes(-3));
                Generator.Call(context, "SetProperty", "TestSuite", StoredRun(Parse(WriteTemp("run.trx", Trx))));
                var composer = Generator.New("SolraDex.AlyCE.ProjectGenerator.Messaging.MailComposer");
                Assert.True(((Task)Generator.Call(composer, "ComposeMailAndSendAsync")).Wait(TimeSpan.FromSeconds(30)));

                // Sender and recipients come from the mail section of the generator settings.
                var message = server.WaitForMessage();
                Assert.Contains("MAIL FROM:<generator@example.invalid>", server.Commands);
                Assert.Contains("RCPT TO:<team@example.invalid>", server.Commands);
                Assert.Contains("Subject: Run 20240506.070809 - Successful", message);
                Assert.Contains("UnitTestReport.html", message);
            }
        }

        [Fact]
        public void SourceControl_MapsPendsAndChecksInThroughTheServer()
        {
            var folder = Path.GetDirectoryName(WriteTemp("x", ""));
            using (var listener = new TfsServerRecorder())
            {
                var request = new TfsConnectionRequest { ConnectionMode = TfsConnectionMode.None, Server = listener.Address, ProjectCollection = "Collection", ProjectName = "Vendite" };
                var collection = TfsService.GetTeamProjectCollection(request);
                Assert.Equal("/Collection", listener.Paths.Single());

                var vcs = TfsService.GetVersionControlServer(collection, "Vendite");
                var workspace = TfsService.CreateWorkspace(vcs, "k6-" + Guid.NewGuid().ToString("N"));
                var serverPath = TfsService.MapWorkspace(workspace, folder, "Vendite", "Main");
                Assert.Equal("$/Vendite/Main/", serverPath);

                var source = Path.Combine(folder, "Vendite", "Main", "Ordine.cs");
                Directory.CreateDirectory(Path.GetDirectoryName(source));
                File.WriteAllText(source, "class Ordine {}");
                Assert.Equal(1, TfsService.AddPending(workspace, new[] { source }));
                Assert.Equal("$/Vendite/Main/Ordine.cs", workspace.GetPendingChanges().Single().ServerItem);
                Assert.True(TfsService.CheckIn(workspace, Path.Combine(folder, "Vendite", "Main")) > 0);
                Assert.Empty(workspace.GetPendingChanges());
            }
        }

        [Fact]
        public void SourceControl_GeneratedFilesAddedInTheBackground_ArePendingForTheCheckIn()
        {
            var folder = Path.GetDirectoryName(WriteTemp("x", ""));
            using (var listener = new TfsServerRecorder())
            {
                var request = new TfsConnectionRequest { ConnectionMode = TfsConnectionMode.None, Server = listener.Address, ProjectCollection = "Collection", ProjectName = "Vendite" };
                var vcs = TfsService.GetVersionControlServer(TfsService.GetTeamProjectCollection(request), "Vendite");
                var workspace = TfsService.CreateWorkspace(vcs, "k6-" + Guid.NewGuid().ToString("N"));
                TfsService.MapWorkspace(workspace, folder, "Vendite", "Main");
                var source = Path.Combine(folder, "Vendite", "Main", "Ordine.cs");
                Directory.CreateDirectory(Path.GetDirectoryName(source));
                File.WriteAllText(source, "class Ordine {}");

                Assert.Equal(1, TfsService.AddPendingAsync(workspace, new[] { source }).Result);
                Assert.True(TfsService.CheckIn(workspace, Path.Combine(folder, "Vendite", "Main")) > 0);
            }
        }

        [Fact]
        public void SourceControl_UnreachableServer_Fails()
        {
            var request = new TfsConnectionRequest { ConnectionMode = TfsConnectionMode.None, Server = "http://127.0.0.1:" + FreePort(), ProjectCollection = "Collection" };

            Assert.ThrowsAny<Exception>(() => TfsService.GetTeamProjectCollection(request));
        }

        [Fact]
        public void BuildConfiguration_OfARunStartedWithOneOptionsObject_FollowsItsDebugFlag()
        {
            // The settings' build configuration is "Debug"; the run's own options say otherwise.
            using (GenerationContextScopeBuilder.CreateScope(new AggregateOptions { Build = true, Debug = false, DisableTfsIntegration = true }, new RecordingOutputManager()))
            {
                Assert.Equal("Release", Generator.Call(Generator.Type("SolraDex.AlyCE.ProjectGenerator.Tasks.BuildTaskBase"), "GetBuildConfiguration"));
            }
        }

        [Fact]
        public void StepCommands_OfARunWithoutErrors_SkipTheOnesMeantOnlyForErrors()
        {
            var step = SolraDex.AlyCE.ProjectGenerator.Model.ExecutionContext.AfterIndicatorsGeneration;
            var always = new ShellCommand { Program = "echo", Parameters = "always", Description = "always-command", ExecutionContext = step, RunCondition = CommandRunCondition.Always };
            var onError = new ShellCommand { Program = "echo", Parameters = "error", Description = "error-command", ExecutionContext = step, RunCondition = CommandRunCondition.OnlyIfError };
            var output = new RecordingOutputManager();
            ApplicationOptions.CommandsSection.ShellCommands.Add(always);
            ApplicationOptions.CommandsSection.ShellCommands.Add(onError);
            try
            {
                using (GenerationContextScopeBuilder.CreateScope(new AggregateOptions { GenerateCode = true, DisableTfsIntegration = true }, output))
                {
                    var handler = (SolraDex.AlyCE.ProjectGenerator.Model.Context.IExecutionStepHandler)Generator.New("SolraDex.AlyCE.ProjectGenerator.Workflows.WorkflowBase+WorkflowStepHandler", CancellationToken.None);
                    handler.HandleStep(step, SolraDex.AlyCE.ProjectGenerator.Model.ExecutionContext.None);
                }
            }
            finally
            {
                ApplicationOptions.CommandsSection.ShellCommands.Remove(always);
                ApplicationOptions.CommandsSection.ShellCommands.Remove(onError);
            }

            Assert.Contains(output.Messages, m => m.Item2.Contains("always-command"));
            Assert.DoesNotContain(output.Messages, m => m.Item2.Contains("error-command"));
        }

        [Fact]
        public void BuildOrder_PutsDependenciesFirstAndReportsCycles()
        {
            var graph = new ProjectDependencyGraph<string>();
            graph.AddVerticesAndEdge(new Edge<string>("Vendite.Biz", "Vendite"));
            graph.AddVerticesAndEdge(new Edge<string>("Vendite", "Base"));
            var order = new List<string>();
            var cycles = new List<string>();
            var algorithm = new ProjectBuildAlgorithm<string>(graph);
            algorithm.NextNode += order.Add;
            algorithm.CircularDependency += e => cycles.Add(e.Source + "->" + e.Target);

            algorithm.Compute();
            Assert.Equal(new[] { "Base", "Vendite", "Vendite.Biz" }, order);
            Assert.Empty(cycles);

            graph.AddEdge(new Edge<string>("Base", "Vendite.Biz"));
            algorithm.Compute();
            Assert.Single(cycles);
        }

        internal static int FreePort()
        {
            var probe = new TcpListener(IPAddress.Loopback, 0);
            probe.Start();
            var port = ((IPEndPoint)probe.LocalEndpoint).Port;
            probe.Stop();
            return port;
        }

        /// <summary>
        /// An HTTP server on 127.0.0.1 standing for the source control server: it records the
        /// paths asked and answers them.
        /// </summary>
        private sealed class TfsServerRecorder : IDisposable
        {
            private readonly HttpListener _listener = new HttpListener();
            public readonly List<string> Paths = new List<string>();

            public TfsServerRecorder()
            {
                Address = "http://127.0.0.1:" + FreePort() + "/";
                _listener.Prefixes.Add(Address);
                _listener.Start();
                _listener.BeginGetContext(OnRequest, null);
            }

            public string Address { get; private set; }

            private void OnRequest(IAsyncResult result)
            {
                try
                {
                    var context = _listener.EndGetContext(result);
                    lock (Paths) Paths.Add(context.Request.Url.AbsolutePath);
                    context.Response.StatusCode = 200;
                    context.Response.Close();
                    _listener.BeginGetContext(OnRequest, null);
                }
                catch (ObjectDisposedException) { }
                catch (HttpListenerException) { }
            }

            public void Dispose()
            {
                _listener.Close();
            }
        }

        /// <summary>
        /// A minimal SMTP server on 127.0.0.1 that takes one message.
        /// </summary>
        private sealed class SmtpRecorder : IDisposable
        {
            private readonly TcpListener _listener = new TcpListener(IPAddress.Loopback, 0);
            private readonly Task<string> _message;
            public readonly List<string> Commands = new List<string>();

            public SmtpRecorder()
            {
                _listener.Start();
                Port = ((IPEndPoint)_listener.LocalEndpoint).Port;
                _message = Task.Run(() => Receive());
            }

            public int Port { get; private set; }

            public string WaitForMessage()
            {
                Assert.True(_message.Wait(TimeSpan.FromSeconds(20)));
                return _message.Result;
            }

            private string Receive()
            {
                using (var client = _listener.AcceptTcpClient())
                using (var stream = client.GetStream())
                using (var reader = new StreamReader(stream, Encoding.ASCII))
                using (var writer = new StreamWriter(stream, Encoding.ASCII) { NewLine = "\r\n", AutoFlush = true })
                {
                    stream.ReadTimeout = 20000;
                    writer.WriteLine("220 localhost ready");
                    var data = new StringBuilder();
                    string line;
                    while ((line = reader.ReadLine()) != null)
                    {
                        lock (Commands) Commands.Add(line);
                        if (line.StartsWith("DATA", StringComparison.OrdinalIgnoreCase))
                        {
                            writer.WriteLine("354 end with .");
                            while ((line = reader.ReadLine()) != null && line != ".")
                                data.AppendLine(line);
                            writer.WriteLine("250 queued");
                        }
                        else if (line.StartsWith("QUIT", StringComparison.OrdinalIgnoreCase))
                        {
                            writer.WriteLine("221 bye");
                            break;
                        }
                        else
                        {
                            writer.WriteLine("250 ok");
                        }
                    }
                    return data.ToString();
                }
            }

            public void Dispose()
            {
                _listener.Stop();
            }
        }
    }
}
