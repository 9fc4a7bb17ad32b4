/*
 * Chooses the workflow from the current generation context: server workflows get a
 * ScheduledWorkflow and all others an InteractiveWorkflow, each receiving the given cancellation
 * token.
 */
using SolraDex.AlyCE.ProjectGenerator.Model.Context;
using System.Threading;

namespace SolraDex.AlyCE.ProjectGenerator.Workflows
{
    public static class WorkflowFactory
    {
        public static IWorkflow CreateWorkflow(CancellationToken cancellationToken)
        {
            if (GenerationContext.Current.IsServerWorkflow)
            {
                return new ScheduledWorkflow(cancellationToken);
            }
            return new InteractiveWorkflow(cancellationToken);
        }
    }
}
