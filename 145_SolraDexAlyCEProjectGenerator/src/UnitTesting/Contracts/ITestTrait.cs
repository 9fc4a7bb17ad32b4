/*
 * A test trait identified only by its name.
 */
namespace SolraDex.AlyCE.ProjectGenerator.UnitTesting.Contracts
{
    public interface ITestTrait
    {
        string Name { get; }
    }
}
