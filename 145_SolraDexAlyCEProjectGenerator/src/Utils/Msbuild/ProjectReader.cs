using System;
using System.Collections.Generic;
using Microsoft.Build.Evaluation;
using Microsoft.Build.Exceptions;
using SolraDex.AlyCE.ProjectGenerator.Output;

namespace SolraDex.AlyCE.ProjectGenerator.Utils.Msbuild
{
    /// <summary>
    /// Loads project files, each in a collection of its own so that it can be unloaded alone.
    /// </summary>
    internal static class ProjectReader
    {
        private static IOutputManager _outputManager;

        /// <summary>
        /// Where Read reports the project files it can't load.
        /// </summary>
        public static void SetOutputManager(IOutputManager outputManager)
        {
            _outputManager = outputManager;
        }

        public static void Reset()
        {
            _outputManager = null;
        }

        /// <summary>
        /// The project, or null (reported as a warning) when the file is not a valid project.
        /// </summary>
        public static Project Read(string projectFile)
        {
            try
            {
                return ReadProjectSafe(projectFile);
            }
            catch (InvalidProjectFileException ex)
            {
                if (_outputManager != null)
                    _outputManager.Inform(string.Format("Skip project {0}: {1}", projectFile, ex.Message), PriorityLevel.Warning);
                return null;
            }
        }

        /// <summary>
        /// Loads the project ignoring the imports that are missing on this machine.
        /// </summary>
        public static Project ReadProjectSafe(string projectFile)
        {
            var collection = new ProjectCollection();
            return new Project(projectFile, new Dictionary<string, string>(), null, collection, ProjectLoadSettings.IgnoreMissingImports);
        }
    }
}
