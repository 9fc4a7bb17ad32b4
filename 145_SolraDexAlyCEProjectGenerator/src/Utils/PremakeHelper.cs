/*
 * Unpacks the bundled premake4 executable into a directory, runs it against a solution descriptor
 * and deletes it on Dispose. The constructor publishes the newest instance through the static
 * Instance property and Dispose clears it, so an instance is meant to be disposed once, when
 * premake is no longer needed.
 */
using System;
using System.Diagnostics;
using SolraDex.AlyCE.ProjectGenerator.Config;
using SolraDex.AlyCE.ProjectGenerator.IO;
using SolraDex.AlyCE.ProjectGenerator.Model.Process;
using SolraDex.AlyCE.ProjectGenerator.Properties;

namespace SolraDex.AlyCE.ProjectGenerator.Utils
{
    internal class PremakeHelper : IDisposable
    {
        private const string PREMAKE4 = "premake4.exe";
        private string _premakePath;

        public static PremakeHelper Instance { get; private set; }

        public PremakeHelper(string location)
        {
            string premakeExePath = FileUtils.Combine(location, PREMAKE4);
            // Creates a missing directory, or deletes an existing copy of the executable, before
            // writing the resource, so the file ends up holding the bundled bytes.
            if (!FileUtils.ExistLocation(location))
                FileUtils.CreateDir(location);
            else if (FileUtils.FileExists(premakeExePath))
                FileUtils.Delete(premakeExePath);

            FileUtils.WriteFile(premakeExePath, Properties.Resources.premake4);

            _premakePath = premakeExePath;

            Instance = this;
        }

        public void Dispose()
        {
            Instance = null;

            Debug.Assert(!string.IsNullOrEmpty(_premakePath));

            FileUtils.Delete(_premakePath);
            _premakePath = string.Empty;
        }

        /// <summary>
        /// Fills the configured PremakeCommand format with the descriptor path as arguments and
        /// returns only standard output; the exit code and error text are dropped.
        /// </summary>
        public string RunPremake(string solutionDescriptorPath)
        {
            CommandExecutionRequest request = GetRequest(solutionDescriptorPath);
            CommandExecutionResult result = ProcessHelper.Execute(request);

            return result.Output;
        }

        private CommandExecutionRequest GetRequest(string solutionDescriptorPath)
        {
            return new CommandExecutionRequest(_premakePath,
                                               string.Format(ApplicationOptions.GlobalSettings.PremakeCommand,
                                                             solutionDescriptorPath));
        }
    }
}
