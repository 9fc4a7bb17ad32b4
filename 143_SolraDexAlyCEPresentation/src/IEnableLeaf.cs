/*
 * Leaf contract: a value plus an owner object used for lookup.
 */
namespace SolraDex.AlyCE.Presentation
{
    public interface IEnableLeaf
    {
        EnableValue Value { get; set; }

        object Owner { get; set; }
    }
}
