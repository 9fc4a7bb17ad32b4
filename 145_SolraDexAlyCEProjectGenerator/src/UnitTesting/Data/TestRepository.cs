using System;
using System.Collections.Generic;
using System.Data.Entity;
using System.Linq;
using SolraDex.AlyCE.ProjectGenerator.Model.MsBuild;
using SolraDex.AlyCE.ProjectGenerator.UnitTesting.Contracts;

namespace SolraDex.AlyCE.ProjectGenerator.UnitTesting.Data
{
    /// <summary>
    /// Keeps the test runs in the test store, for the reports and the history diagrams.
    /// </summary>
    public class TestRepository
    {
        /// <summary>
        /// Creates the test store when it doesn't exist yet.
        /// </summary>
        public void InitializeTestSuite()
        {
            Database.SetInitializer(new CreateDatabaseIfNotExists<TestStoreContext>());
            using (var context = TestStoreContext.CreateNewInstance())
            {
                context.Database.Initialize(false);
            }
        }

        /// <summary>
        /// Builds the run of the given projects and test results and saves it.
        /// </summary>
        public TestSuite Store(IEnumerable<MsbuildProjectInfo> projects, IEnumerable<ITestSuiteResult> results, DateTime executionDate)
        {
            var suite = CreateTestSuite(projects, results, executionDate);
            using (var context = TestStoreContext.CreateNewInstance())
            {
                context.TestSuites.Add(suite);
                context.SaveChanges();
            }
            return suite;
        }

        /// <summary>
        /// One project per built project, with the results of the suites run on it.
        /// </summary>
        internal static TestSuite CreateTestSuite(IEnumerable<MsbuildProjectInfo> projects, IEnumerable<ITestSuiteResult> results, DateTime executionDate)
        {
            var resultList = results == null ? new List<ITestSuiteResult>() : results.ToList();
            var suite = new TestSuite { Name = string.Format("Run {0:yyyyMMdd.HHmmss}", executionDate), Date = executionDate };
            foreach (var project in projects ?? Enumerable.Empty<MsbuildProjectInfo>())
            {
                var testProject = new TestProject { Name = project.Name };
                if (project.BuildStatus != null)
                {
                    testProject.BuildStatus.HasBuilt = project.BuildStatus.HasBuilt;
                    testProject.BuildStatus.ErrorCount = project.BuildStatus.Errors == null ? 0 : project.BuildStatus.Errors.Count();
                    testProject.BuildStatus.WarningCount = project.BuildStatus.Warnings == null ? 0 : project.BuildStatus.Warnings.Count();
                }
                foreach (var testResult in resultList.Where(r => ReferenceEquals(r.ContainingProject, project)).SelectMany(r => r.TestResults))
                {
                    var testCase = new TestCase
                    {
                        Name = testResult.Definition != null ? testResult.Definition.TestName : null,
                        Outcome = testResult.Outcome,
                        ExecutionTime = testResult.ElapsedTime
                    };
                    if (testResult.Definition != null)
                    {
                        testCase.Detail.FullClassName = testResult.Definition.FullClassName;
                        foreach (var trait in testResult.Definition.TestTraits ?? Enumerable.Empty<ITestTrait>())
                            testCase.Detail.Traits.Add(new TestTrait { Name = trait.Name });
                    }
                    if (testResult.Output != null)
                    {
                        testCase.Detail.Message = testResult.Output.Message;
                        testCase.Detail.Output = testResult.Output.Exception;
                    }
                    testProject.TestCases.Add(testCase);
                }
                suite.Projects.Add(testProject);
            }
            return suite;
        }
    }
}
