/*
 * Handler that is given a step's current and previous execution context.
 */
namespace SolraDex.AlyCE.ProjectGenerator.Model.Context
{
    public interface IExecutionStepHandler
    {
        void HandleStep(ExecutionContext current, ExecutionContext previous);
    }
}
