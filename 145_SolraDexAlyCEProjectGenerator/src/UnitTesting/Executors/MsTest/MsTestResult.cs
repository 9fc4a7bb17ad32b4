/*
 * Pairs one parsed result's outcome, duration and error output with the definition of its test;
 * that definition is null when no test matches.
 */
using System;
using SolraDex.AlyCE.ProjectGenerator.UnitTesting.Contracts;

namespace SolraDex.AlyCE.ProjectGenerator.UnitTesting.Executors.MsTest
{
    internal class MsTestResult : ITestResult
    {
        public TimeSpan ElapsedTime { get; internal set; }

        public TestOutcome Outcome { get; internal set; }

        public ITestOutput Output { get; internal set; }

        public ITestDefinition Definition { get; internal set; }
    }
}
