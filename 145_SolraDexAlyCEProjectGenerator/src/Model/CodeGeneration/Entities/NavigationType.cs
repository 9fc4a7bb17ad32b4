/*
 * Navigation kinds, single or collection, each with a fake variant.
 */
namespace SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Entities
{
    public enum NavigationType
    {
        Single, FakeSingle, Collection, FakeCollection
    }
}
