/*
 * How a property is formatted: normally, conditionally or as an enumerable.
 */
namespace SolraDex.AlyCE.ProjectGenerator.Model
{
    public enum FormatPropertyType
    {
        Normal,
        Conditional,
        Enumerable
    }
}
