/*
 * Internal unit of work that runs under a cancellation token.
 */
namespace SolraDex.AlyCE.ProjectGenerator.Tasks
{
    using System.Threading;

    internal interface ITask
    {
        void Execute(CancellationToken cancellationToken);
    }
}
