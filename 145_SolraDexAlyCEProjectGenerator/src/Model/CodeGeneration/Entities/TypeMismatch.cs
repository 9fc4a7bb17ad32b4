/*
 * Nullability mismatch kinds between parent and child, or untyped, or none.
 */
namespace SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Entities
{
    public enum TypeMismatch
    {
        ParentNullable,
        ChildNullable,
        NotTyped,
        None
    }
}
