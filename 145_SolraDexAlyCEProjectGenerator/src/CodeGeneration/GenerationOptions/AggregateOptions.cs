namespace SolraDex.AlyCE.ProjectGenerator.CodeGeneration.GenerationOptions
{
    using SolraDex.AlyCE.ProjectGenerator.Model;

    /// <summary>
    /// All the options of a generation run in one object, as GenerationContextScopeBuilder's
    /// one-object CreateScope takes them; with these build options the run's Debug flag chooses
    /// the build configuration (BuildTaskBase).
    /// </summary>
    public sealed class AggregateOptions : IAggregateOptions
    {
        public bool GenerateContext { get; set; }
        public bool GenerateCode { get; set; }
        public ProjectType ProjectType { get; set; }
        public string ComponentName { get; set; }
        public bool ShouldGenerateViews { get; set; }
        public bool DisableTfsIntegration { get; set; }
        public bool GetApplication { get; set; }
        public string GetApplicationMode { get; set; }
        public bool PerformCheckin { get; set; }
        public bool DisableSolutionMerge { get; set; }
        public bool DisableProjectMerge { get; set; }
        public bool ExecutePreGenerationLabel { get; set; }
        public bool ExecutePostGenerationLabel { get; set; }
        public bool TryOnly { get; set; }
        public CheckInPolicy CheckInPolicy { get; set; }
        public bool IsScheduledWorkflow { get; set; }
        public bool Build { get; set; }
        public bool IncludeTestProjectInBuild { get; set; }
        public bool VerifyCircularDependency { get; set; }
        public bool Debug { get; set; }
        public bool ExecuteUnitTests { get; set; }
    }
}
