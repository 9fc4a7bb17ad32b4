using System;
using System.Collections.Generic;
using System.Linq;
using Microsoft.Build.Evaluation;
using SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Solutions;

namespace SolraDex.AlyCE.ProjectGenerator.Utils.Msbuild
{
    /// <summary>
    /// Changes of a loaded project file; each returns the project so that they can be chained.
    /// </summary>
    internal static class ProjectParser
    {
        /// <summary>
        /// The platform that the project builds when none is given.
        /// </summary>
        public static Project SetPlatform(Project project, string platform)
        {
            return SetDefaultProperty(project, MsbuildConstants.Platform, platform);
        }

        /// <summary>
        /// The configuration that the project builds when none is given.
        /// </summary>
        public static Project SetConfiguration(Project project, string configuration)
        {
            return SetDefaultProperty(project, MsbuildConstants.Configuration, configuration);
        }

        /// <summary>
        /// Gives the references of the list their hint path.
        /// </summary>
        public static Project SetHintPath(Project project, IEnumerable<Reference> references)
        {
            foreach (var reference in references.Where(r => !string.IsNullOrEmpty(r.HintPath)))
            {
                foreach (var item in project.GetItems(MsbuildConstants.Reference).Where(i => IsReferenceTo(i.UnevaluatedInclude, reference.Name)))
                    item.SetMetadataValue(MsbuildConstants.HintPath, reference.HintPath);
            }
            project.ReevaluateIfNecessary();
            return project;
        }

        private static bool IsReferenceTo(string include, string name)
        {
            var assemblyName = include.Split(',')[0].Trim();
            return string.Equals(assemblyName, name, StringComparison.OrdinalIgnoreCase)
                   || string.Equals(assemblyName + ".dll", name, StringComparison.OrdinalIgnoreCase);
        }

        private static Project SetDefaultProperty(Project project, string name, string value)
        {
            if (string.IsNullOrEmpty(value))
                return project;
            var properties = project.Xml.Properties.Where(p => p.Name == name).ToList();
            if (properties.Any())
                properties.ForEach(p => p.Value = value);
            else
                project.Xml.AddProperty(name, value);
            project.ReevaluateIfNecessary();
            return project;
        }
    }
}
