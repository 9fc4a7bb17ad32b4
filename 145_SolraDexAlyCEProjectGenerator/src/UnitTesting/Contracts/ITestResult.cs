/*
 * Result of one test: its elapsed time, outcome, output and the definition it belongs to.
 */
namespace SolraDex.AlyCE.ProjectGenerator.UnitTesting.Contracts
{
    using System;
    using System.Xml.Serialization;

    public interface ITestResult
    {
        TimeSpan ElapsedTime { get; }
        TestOutcome Outcome { get; }
        ITestOutput Output { get; }
        ITestDefinition Definition{ get; }
    }
}
