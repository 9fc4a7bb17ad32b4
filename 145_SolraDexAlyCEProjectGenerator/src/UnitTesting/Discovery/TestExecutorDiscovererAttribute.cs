/*
 * Marks a class as the test executor discoverer for one test framework. It carries the framework
 * invariant name that the discovery factory uses as its lookup key.
 */
using System;

namespace SolraDex.AlyCE.ProjectGenerator.UnitTesting.Discovery
{
    [AttributeUsage(AttributeTargets.Class, Inherited = false)]
    public class TestExecutorDiscovererAttribute : Attribute
    {
        public TestExecutorDiscovererAttribute(string frameworkInvariantName)
        {
            FrameworkInvariantName = frameworkInvariantName;
        }

        public string FrameworkInvariantName { get; private set; }
    }
}
