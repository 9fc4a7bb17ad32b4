/*
 * Builds a solution or project file with MSBuild and acts as its own MSBuild logger. Build passes
 * itself and a FileLogger to the default BuildManager; MSBuild then calls Initialize, and the
 * subscribed handlers relay progress to the output manager while collecting error and warning
 * messages into per-instance lists. Those lists are cleared at the start of each Build and copied
 * into the returned BuildStatus, so one instance reports only its latest build. The full log file
 * is kept only when the build fails and DeleteLog is false.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Microsoft.Build.Framework;
using Microsoft.Build.Execution;
using Microsoft.Build.Evaluation;
using SolraDex.AlyCE.ProjectGenerator.IO;
using SolraDex.AlyCE.ProjectGenerator.Output;
using Microsoft.Build.Logging;

namespace SolraDex.AlyCE.ProjectGenerator.Utils
{
  public class SolutionBuilder : ILogger
  {
    private const string AnyCpuSolution = "Any CPU";
    private const string AnyCpuProject  = "AnyCPU";

    private readonly IOutputManager _outputManager;
    private IEventSource _eventSource;
    private string _project;
    private readonly List<string> _errors = new List<string>();
    private readonly List<string> _warnings = new List<string>();
    /// <summary>
    /// Simple names of the assemblies loaded in the application domain when this instance is
    /// created.
    /// </summary>
    private readonly HashSet<string> _referencedAssemblies = new HashSet<string>(GetReferencedAssemblies());


    public SolutionBuilder(IOutputManager outputManager)
    {
      _outputManager = outputManager;
    } 

    public BuildStatus Build(string projectFile, BuildParameter buildParameter)
    {
      _errors.Clear();
      _warnings.Clear();

      if (!FileUtils.FileExists(projectFile))
        throw new System.IO.FileNotFoundException(string.Format("Such file does not exists '{0}'", projectFile));

      string logFile;

      // Without a log path, one named <project>Build-yyyy-MM-dd-HHmmss.log is placed next to the
      // project file and written back to the parameter, so reusing the same parameter object
      // reuses that path.
      if (string.IsNullOrEmpty(buildParameter.LogFile))
      {
        var fileName = FileUtils.GetFileNameWithoutExtension(projectFile) + "Build-" + DateTime.Now.ToString("yyyy-MM-dd-HHmmss") + ".log";
        logFile = FileUtils.Combine(FileUtils.GetDirectoryName(projectFile), fileName);
        buildParameter.LogFile = logFile;
      }
      else
      {
        logFile = buildParameter.LogFile;
      }

      var fileLogger = new FileLogger();
      fileLogger.Parameters = string.Format("logfile={0}", logFile);

      bool buildFlag;

      using (ProjectCollection projectCollection = new ProjectCollection {DefaultToolsVersion = "12.0"})
      {
        BuildParameters buildParameters = new BuildParameters(projectCollection)
                                          {
                                            Loggers = new ILogger[] { this, fileLogger },
                                            DefaultToolsVersion = "12.0",
                                          };

        // Any platform starting with "ANY", case-insensitively, is rewritten in the parameter:
        // "anycpu" for App.sln becomes "Any CPU", and for App.csproj becomes "AnyCPU".
        if (!string.IsNullOrEmpty(buildParameter.Platform) && buildParameter.Platform.ToUpperInvariant().StartsWith("ANY"))
          buildParameter.Platform = FixPlatformName(buildParameter.Platform, projectFile.ToUpperInvariant().EndsWith("SLN"));

        // Configuration and Platform become global properties only when non-empty; otherwise the
        // project's own defaults apply.
        var globalProperties = new Dictionary<string, string>();
        if (!string.IsNullOrEmpty(buildParameter.Configuration))
          globalProperties.Add("Configuration", buildParameter.Configuration);

        if (!string.IsNullOrEmpty(buildParameter.Platform))
          globalProperties.Add("Platform", buildParameter.Platform);

        var buildRequest = new BuildRequestData(projectFile, globalProperties, null, buildParameter.Targets, null);

        BuildManager buildManager = BuildManager.DefaultBuildManager;

        BuildResult buildResult = buildManager.Build(buildParameters, buildRequest);

        buildFlag = buildResult.OverallResult == BuildResultCode.Success;

        projectCollection.UnloadAllProjects();
      }

      if (buildFlag || buildParameter.DeleteLog)
        FileUtils.Delete(logFile);

      return new BuildStatus(_errors.ToArray(), _warnings.ToArray(), buildFlag);
    }

    /// <summary>
    /// Returns the canonical spelling for the file kind in every case: "Any CPU" for solutions and
    /// "AnyCPU" for projects.
    /// </summary>
    private static string FixPlatformName(string platform, bool isSolution)
    {
      if (isSolution && platform != AnyCpuSolution)
        return AnyCpuSolution;
      else if (!isSolution && platform != AnyCpuProject)
        return AnyCpuProject;
      else 
        return platform;
    }

    /// <summary>
    /// A failure while enumerating stops collection and returns the names gathered so far.
    /// </summary>
    private static IEnumerable<string> GetReferencedAssemblies()
    {
      var assemblyNames = new HashSet<string>();

      try
      {
        foreach(var assembly in AppDomain.CurrentDomain.GetAssemblies())
        {
          assemblyNames.Add(assembly.GetName().Name);
        }
      }
      catch (Exception) { } // give up

      return assemblyNames;
    }

    void EventSource_BuildFinished(object sender, BuildFinishedEventArgs e)
    {
      _outputManager.Inform(string.Format("Build finished for project {0}...", _project), PriorityLevel.Info);
    }

    void EventSource_ErrorRaised(object sender, BuildErrorEventArgs e)
    {
      if (!string.IsNullOrEmpty(e.Message))
      {
        var message = FormatMessage(e);

        _outputManager.Inform(message, PriorityLevel.Error);

        _errors.Add(message);
      }
    }

    /// <summary>
    /// Produces e.g. "App.csproj - message [Program - 12:5]": project file name, message, source
    /// file name without extension, line and column.
    /// </summary>
    private static string FormatMessage(BuildErrorEventArgs e)
    {
      return string.Format("{0} - {1} [{2} - {3}:{4}]",FileUtils.GetFileName(e.ProjectFile), e.Message, FileUtils.GetFileNameWithoutExtension(e.File), e.LineNumber, e.ColumnNumber);
    }

    void EventSource_WarningRaised(object sender, BuildWarningEventArgs e)
    {
      // Warnings with empty messages are ignored, as such errors are; warnings are reported and
      // stored unformatted.
      if (!string.IsNullOrEmpty(e.Message))
      {
        _outputManager.Inform(e.Message, PriorityLevel.Warning);
        _warnings.Add(e.Message);
      }
    }

    void EventSource_ProjectStarted(object sender, ProjectStartedEventArgs e)
    {
      // Only projects started with exactly the Build target are announced; the Configuration
      // global property may be absent.
      if (e.TargetNames == "Build")
      {
        // Remembered so the BuildFinished handler can name the project.
        _project = FileUtils.GetFileNameWithoutExtension(e.ProjectFile);
        _outputManager.Inform(string.Format("Build started in {0} for project {1}...", e.GlobalProperties.ContainsKey("Configuration") ? e.GlobalProperties["Configuration"] : string.Empty, _project), PriorityLevel.Info);
      }
    }

    public void Initialize(IEventSource eventSource)
    {
      eventSource.ProjectStarted += EventSource_ProjectStarted;
      eventSource.WarningRaised += EventSource_WarningRaised;
      eventSource.ErrorRaised += EventSource_ErrorRaised;
      eventSource.BuildFinished += EventSource_BuildFinished;
      _eventSource = eventSource;
    }

    /// <summary>
    /// Relies on Initialize having stored the event source, and detaches the same four handlers.
    /// </summary>
    public void Shutdown()
    {
      _eventSource.ProjectStarted -= EventSource_ProjectStarted;
      _eventSource.WarningRaised -= EventSource_WarningRaised;
      _eventSource.ErrorRaised -= EventSource_ErrorRaised;
      _eventSource.BuildFinished -= EventSource_BuildFinished;
    }

    /// <summary>
    /// Verbosity is fixed at Normal and Parameters at an empty string; assignments to either are
    /// ignored.
    /// </summary>
    public LoggerVerbosity Verbosity
    {
      get { return LoggerVerbosity.Normal; }
      set { }
    }

    public string Parameters
    {
      get { return "";  }
      set { }
    }
  }
}
