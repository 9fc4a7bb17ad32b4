using System.Threading.Tasks;
using SolraDex.AlyCE.ProjectGenerator.Output;
using SolraDex.AlyCE.ProjectGenerator.UserInterface.ViewModels;

namespace SolraDex.AlyCE.ProjectGenerator.UserInterface.Workflow
{
    /// <summary>Defines a class for invoking a windows workflow.</summary>
    public interface IWorkflowInvoker
    {
        /// <summary>Sets the complete generation options to be considered in the next generation invocation.</summary>
        /// <param name="viewModel">Is the <see cref="CompleteGenerationViewModel"/> view model to be consumed.</param>
        void SetCompleteGenerationOptions(CompleteGenerationViewModel viewModel);

        /// <summary>Sets the single component generation options to be considered in the next generation invocation.</summary>
        /// <param name="viewModel">Is the <see cref="SingleComponentGenerationViewModel"/> view model to be consumed.</param>
        void SetSingleComponentGenerationOptions(SingleComponentGenerationViewModel viewModel);

        /// <summary>Aborts the launched windows workflow which is being displayed asynchronously.</summary>
        void AbortWorkflow();

        /// <summary>Starts the asynchronous generation if the windows workflow.</summary>
        /// <param name="outputManager">Is an output manger used for advising back the calling view model (and indirectly, the <see cref="ProgressWindow"/>)</param>
        /// <returns>A task which represents the asynchronous generation.</returns>
        Task StartGenerationAsync(IOutputManager outputManager);
    }
}
