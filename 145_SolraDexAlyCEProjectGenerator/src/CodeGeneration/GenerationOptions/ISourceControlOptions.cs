/*
 * Source-control settings covering fetching the application, merging solutions and projects,
 * labels before and after generation, check-in, and a try-only switch.
 */
namespace SolraDex.AlyCE.ProjectGenerator.CodeGeneration.GenerationOptions
{
    using SolraDex.AlyCE.ProjectGenerator.Model;

    public interface ISourceControlOptions
    {
        bool DisableTfsIntegration { get; }
        bool GetApplication { get; set; }
        string GetApplicationMode { get; set; }
        bool PerformCheckin { get; set; }
        bool DisableSolutionMerge { get; set; }
        bool DisableProjectMerge { get; set; }
        bool ExecutePreGenerationLabel { get; set; }
        bool ExecutePostGenerationLabel { get; set; }
        bool TryOnly { get; set; }
        /// <summary>
        /// This is a flags value, so several blocking conditions can be combined here.
        /// </summary>
        CheckInPolicy CheckInPolicy { get; set; }
    }
}
