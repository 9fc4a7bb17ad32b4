using System;
using System.Collections.Generic;
using SolraDex.AlyCE.ProjectGenerator.UnitTesting.Contracts;

namespace SolraDex.AlyCE.ProjectGenerator.UnitTesting.Data
{
    /// <summary>
    /// One stored test run: the projects of the build and the outcome of their tests.
    /// </summary>
    public class TestSuite
    {
        public TestSuite()
        {
            Projects = new List<TestProject>();
        }

        /// <summary>
        /// A run with no projects, for reports when no tests ran.
        /// </summary>
        public static TestSuite Empty
        {
            get { return new TestSuite { Name = string.Empty, Date = DateTime.Now }; }
        }

        public int Id { get; set; }
        public string Name { get; set; }
        public DateTime Date { get; set; }
        public virtual ICollection<TestProject> Projects { get; set; }
    }

    public class TestProject
    {
        public TestProject()
        {
            TestCases = new List<TestCase>();
            BuildStatus = new ProjectBuildResult();
        }

        public int Id { get; set; }
        public string Name { get; set; }
        public virtual ProjectBuildResult BuildStatus { get; set; }
        public virtual ICollection<TestCase> TestCases { get; set; }
    }

    /// <summary>
    /// Whether the project built, with its error and warning counts.
    /// </summary>
    public class ProjectBuildResult
    {
        public int Id { get; set; }
        public bool HasBuilt { get; set; }
        public int ErrorCount { get; set; }
        public int WarningCount { get; set; }
    }

    public class TestCase
    {
        public TestCase()
        {
            Detail = new TestCaseDetail();
        }

        public int Id { get; set; }
        public string Name { get; set; }
        public TestOutcome Outcome { get; set; }

        /// <summary>
        /// Stored as ticks, read as a time span.
        /// </summary>
        public long ExecutionTicks { get; set; }

        public TimeSpan ExecutionTime
        {
            get { return TimeSpan.FromTicks(ExecutionTicks); }
            set { ExecutionTicks = value.Ticks; }
        }

        public virtual TestCaseDetail Detail { get; set; }
    }

    public class TestCaseDetail
    {
        public TestCaseDetail()
        {
            Traits = new List<TestTrait>();
        }

        public int Id { get; set; }
        public string FullClassName { get; set; }
        public string Output { get; set; }
        public string Message { get; set; }
        public virtual ICollection<TestTrait> Traits { get; set; }
    }

    public class TestTrait
    {
        public int Id { get; set; }
        public string Name { get; set; }
    }
}
