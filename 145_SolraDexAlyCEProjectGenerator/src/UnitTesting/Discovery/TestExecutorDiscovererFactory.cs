/*
 * Builds one discoverer instance per test framework by scanning this assembly for classes that
 * carry TestExecutorDiscovererAttribute. Each candidate needs a public parameterless constructor.
 * A type without one is reported as a warning through the output manager and skipped. So is a type
 * whose framework name has already been claimed. The first type found for a name wins, so the
 * order GetTypes returns decides ties.
 */
using SolraDex.AlyCE.ProjectGenerator.Output;
using SolraDex.AlyCE.ProjectGenerator.UnitTesting.Contracts;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;

namespace SolraDex.AlyCE.ProjectGenerator.UnitTesting.Discovery
{
    internal static class TestExecutorDiscovererFactory
    {
        public static IEnumerable<ITestExecutorDiscoverer> GetTestExecutorDiscoverer(IOutputManager outputManager)
        {
            var deverers = new Dictionary<string, ITestExecutorDiscoverer>();
            var currentAssembly = typeof(TestExecutorDiscovererFactory).Assembly;
            foreach (var type in currentAssembly.GetTypes().Where(t =>
                                                                  t.IsClass && t.CustomAttributes.Any(a => a.AttributeType == typeof(TestExecutorDiscovererAttribute))))
            {
                // Type.EmptyTypes asks for the parameterless constructor, and with default binding
                // flags GetConstructor looks only at public instance constructors, so the IsPublic
                // test is a second guard.
                var ctor = type.GetConstructor(Type.EmptyTypes);
             
                if (ctor == null || !ctor.IsPublic)
                {
                    outputManager.Inform(
                        String.Format(
                            "Skip type {0} because it does not have a public parameter-less constructor",
                            type), PriorityLevel.Warning);
                    continue;
                }

                var attr = type.GetCustomAttribute<TestExecutorDiscovererAttribute>();
                // The type filter above already required the attribute, so this branch only guards
                // the lookup.
                if (attr == null)
                {
                    continue;
                }

                if (deverers.ContainsKey(attr.FrameworkInvariantName))
                {
                    outputManager.Inform(
                        String.Format(
                            "Multiple test discoverer found for test framework {0}, skipping type {1}",
                            attr.FrameworkInvariantName, type), PriorityLevel.Warning);
                    continue;
                }

                // The cast throws InvalidCastException if a marked class does not implement
                // ITestExecutorDiscoverer, and that ends the whole scan.
                deverers.Add(attr.FrameworkInvariantName, (ITestExecutorDiscoverer)ctor.Invoke(null));
            }

            // The query is lazy over the dictionary, so the values are enumerated afresh each time
            // the caller iterates.
            var result =
                from kvp in deverers
                select kvp.Value;

            return result;
        }
    }
}
