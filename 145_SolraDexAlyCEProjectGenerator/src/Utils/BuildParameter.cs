/*
 * Carries the options for one SolutionBuilder.Build call: configuration, platform, targets, an
 * optional log file path and whether to delete that log afterwards. Platform and LogFile have
 * internal setters because Build writes back the normalized platform name and the generated log
 * path.
 */
using Microsoft.Build.Evaluation;
using Microsoft.Build.Execution;

namespace SolraDex.AlyCE.ProjectGenerator.Utils
{
  public class BuildParameter
  {
    public BuildParameter(string configuration, string platform, bool deleteLog, string[] targets, string targetName = null, string logFile = null)
    {
      this.Configuration = configuration;
      this.Platform = platform;
      this.DeleteLog = deleteLog;
      this.Targets = targets;
      this.TargetName = targetName;
      this.LogFile = logFile;
    }

    /// <summary>
    /// Wraps the single target in a one-element array and delegates to the main constructor.
    /// </summary>
    public BuildParameter(string configuration, string platform, bool deleteLog, string target, string targetName = null, string logFile = null)
      : this(configuration, platform, deleteLog, new[] { target }, targetName, logFile)
    {
      
    }

    public string Configuration { get; private set; }
    public string Platform { get; internal set; }
    public bool DeleteLog { get; private set; }
    public string[] Targets { get; private set; }
    public string LogFile { get; internal set; }
    public string TargetName { get; private set;  }
  }
}
