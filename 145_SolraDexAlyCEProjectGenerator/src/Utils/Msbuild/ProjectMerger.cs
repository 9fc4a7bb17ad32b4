using System;
using System.Linq;
using Microsoft.Build.Evaluation;

namespace SolraDex.AlyCE.ProjectGenerator.Utils.Msbuild
{
    /// <summary>
    /// Keeps in a regenerated project file what was added to its previous version: the items
    /// (files and references) that the new file lacks are copied with their metadata.
    /// </summary>
    internal static class ProjectMerger
    {
        private static readonly string[] MergedItemTypes =
        {
            MsbuildConstants.Compile, MsbuildConstants.None, MsbuildConstants.EmbeddedResource, MsbuildConstants.EntityDeploy,
            MsbuildConstants.Reference, MsbuildConstants.ProjetcReference, MsbuildConstants.ComReference, MsbuildConstants.WebReference,
            MsbuildConstants.WebReferenceUrl, "Content"
        };

        public static void Merge(Project current, Project oldProject, string fileName)
        {
            foreach (var oldItem in oldProject.Xml.Items.Where(i => MergedItemTypes.Contains(i.ItemType)))
            {
                var exists = current.Xml.Items.Any(i => i.ItemType == oldItem.ItemType
                                                        && string.Equals(i.Include, oldItem.Include, StringComparison.OrdinalIgnoreCase));
                if (exists)
                    continue;
                var item = current.Xml.AddItem(oldItem.ItemType, oldItem.Include);
                foreach (var metadata in oldItem.Metadata)
                    item.AddMetadata(metadata.Name, metadata.Value);
            }
            current.ReevaluateIfNecessary();
            current.Save(fileName);
        }
    }
}
