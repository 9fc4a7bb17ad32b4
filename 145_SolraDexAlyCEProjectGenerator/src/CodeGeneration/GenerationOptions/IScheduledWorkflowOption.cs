/*
 * A read-only flag telling whether the current workflow is a scheduled one.
 */
namespace SolraDex.AlyCE.ProjectGenerator.CodeGeneration.GenerationOptions
{
    public interface IScheduledWorkflowOption
    {
        bool IsScheduledWorkflow { get; }
    }
}
