using SolraDex.AlyCE.ProjectGenerator.IO;

// ReSharper disable once CheckNamespace
namespace SolraDex.AlyCE.ProjectGenerator.IO
{
    /// <summary>
    /// Strategy for deleting a file from a project
    /// </summary>
    public class DisconnectedFileDeletionStrategy : IFileDeletionStrategy
    {
        /// <summary>
        /// File deletion is handled by clearing the read-only flag of the file.
        /// </summary>
        public void HandleFileDeletion(string filePath)
        {
            // Only the read-only flag is cleared; the file itself stays on disk, and no
            // version-control change is made.
            IO.FileUtils.ClearReadonly(filePath);
        }
    }
}
