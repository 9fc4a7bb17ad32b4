using System.Collections.Generic;
using System.IO;
using System.Linq;
using SolraDex.AlyCE.ProjectGenerator.Output;
using SolraDex.AlyCE.ProjectGenerator.UnitTesting.Contracts;
using SolraDex.AlyCE.ProjectGenerator.UnitTesting.Discovery;

namespace SolraDex.AlyCE.ProjectGenerator.UnitTesting.Executors.MsTest
{
    /// <summary>
    /// The MSTest framework: a test project's output assembly becomes one test suite.
    /// </summary>
    [TestExecutorDiscoverer("MsTest")]
    public class MsTestExecutorDiscoverer : ITestExecutorDiscoverer
    {
        public bool IsValidTestProject(IProject project)
        {
            return project != null && project.IsTestProject;
        }

        public ITestSuite CreateTestSuite(IProject project)
        {
            var suite = new MsTestSuite { ContainingProject = project, NoIsolation = true, NoLogo = true };
            suite.AssemblyName = project.OutputName;
            suite.ResultsFile = Path.ChangeExtension(project.OutputName, ".trx");
            return suite;
        }

        public ITestExecutor CreateExecutor()
        {
            return new MsTestExecutor(GenerationContextOutput(), MsTestExecutor.DefaultRunner);
        }

        private static IOutputManager GenerationContextOutput()
        {
            var context = Model.Context.GenerationContext.Current;
            return context != null && context.OutputManager != null ? context.OutputManager : new NullOutputManager();
        }
    }

    /// <summary>
    /// Runs each suite with the MSTest runner and reads its result file.
    /// </summary>
    internal class MsTestExecutor : ITestExecutor
    {
        /// <summary>
        /// The runner, found on the PATH or named by the MSTEST_EXE variable.
        /// </summary>
        internal static string DefaultRunner
        {
            get { return System.Environment.GetEnvironmentVariable("MSTEST_EXE") ?? "MSTest.exe"; }
        }

        private readonly IOutputManager _outputManager;
        private readonly string _runExe;

        public MsTestExecutor(IOutputManager outputManager, string runExe)
        {
            _outputManager = outputManager;
            _runExe = runExe;
        }

        public IEnumerable<ITestSuiteResult> ExecuteTestSuites(IEnumerable<ITestSuite> suites)
        {
            var results = new List<ITestSuiteResult>();
            foreach (MsTestSuite suite in suites)
            {
                var option = new MsTestOption { ResultsFile = suite.ResultsFile, NoIsolation = suite.NoIsolation, NoLogo = suite.NoLogo };
                if (suite.Category != null)
                    option.Category = suite.Category;
                if (suite.TestSettings != null)
                    option.TestSettings = suite.TestSettings;
                option.AddTestAssembly(suite.AssemblyName);
                new MsTestWrapper().Run(option, _outputManager, _runExe);
                IEnumerable<ITestResult> testResults = File.Exists(option.ResultsFile)
                    ? new MsTestResultParser(option.ResultsFile).ParseTestResults().Cast<ITestResult>().ToList()
                    : new List<ITestResult>();
                results.Add(new MsTestSuiteResult(suite.ContainingProject, testResults));
            }
            return results;
        }
    }
}
