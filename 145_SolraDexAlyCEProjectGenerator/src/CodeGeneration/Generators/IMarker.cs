/*
 * Marks items and reports existing marks; it is contravariant in its reference-type item.
 */
namespace SolraDex.AlyCE.ProjectGenerator.CodeGeneration.Generators
{
    public interface IMarker<in TItem> where TItem : class
    {
        bool IsMarked(TItem item);
        void Mark(TItem item);
    }
}
