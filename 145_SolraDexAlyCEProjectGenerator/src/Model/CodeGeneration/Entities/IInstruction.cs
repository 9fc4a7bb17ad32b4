/*
 * A single instruction that can render itself as code text.
 */
namespace SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Entities
{
    public interface IInstruction
    {
        string ToCode();
    }
}
