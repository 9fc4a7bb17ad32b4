namespace SolraDex.AlyCE.ProjectGenerator.CodeGeneration.GenerationOptions
{
    /// <summary>
    /// All the options of a generation run in one object.
    /// </summary>
    public interface IAggregateOptions : ICommandOptions, ICodeGenerationOptions, IContextGenerationOptions, ISourceControlOptions,
        IScheduledWorkflowOption, IBuildOptions, ITestExecutionOption
    {
    }
}
