/*
 * Holds one test's name, assembly, class and category traits as read from a results file; the
 * setters are internal, so only this assembly fills them.
 */
using SolraDex.AlyCE.ProjectGenerator.UnitTesting.Contracts;
using System.Collections.Generic;
using System.Linq;

namespace SolraDex.AlyCE.ProjectGenerator.UnitTesting.Executors.MsTest
{
    internal class MsTestDefinition : ITestDefinition
    {
        public MsTestDefinition(IEnumerable<ITestTrait> testTraits)
        {
            TestTraits = testTraits;
        }

        public string TestName { get; internal set; }
        
        public string AssemblyName { get; internal set; }
        
        public string FullClassName { get; internal set; }

        public IEnumerable<ITestTrait> TestTraits { get; private set; }
        
        public string ClassName
        {
            get
            {
                // Keeps the text before the first comma, so "Ns.MyTests, MyAssembly" gives
                // "Ns.MyTests". A name with no comma comes back whole, and a null FullClassName
                // throws.
                return FullClassName.Split(',').First();
            }
        }
    }
}
