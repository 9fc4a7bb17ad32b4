/*
 * One category name attached to a test, read from a TestCategoryItem.
 */
using SolraDex.AlyCE.ProjectGenerator.UnitTesting.Contracts;

namespace SolraDex.AlyCE.ProjectGenerator.UnitTesting.Executors.MsTest
{
    internal class MsTestTrait : ITestTrait
    {
        public string Name { get; internal set; }
    }
}
