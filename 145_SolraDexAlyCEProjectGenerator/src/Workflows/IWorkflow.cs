/*
 * Workflow that is started asynchronously and returns the task of its run.
 */
namespace SolraDex.AlyCE.ProjectGenerator.Workflows
{
    using System.Threading.Tasks;

    public interface IWorkflow
    {
        Task StartAsync();
    }
}
