using SolraDex.AlyCE.ProjectGenerator.Services;
using SolraDex.AlyCE.ProjectGenerator.Utils;

// ReSharper disable once CheckNamespace
namespace SolraDex.AlyCE.ProjectGenerator.IO
{
    using Microsoft.TeamFoundation.VersionControl.Client;
    using SolraDex.AlyCE.ProjectGenerator.IO;
    using SolraDex.AlyCE.ProjectGenerator.Utils;

    /// <summary>
    /// The strategy for deleting a file when a file is being deleted from a client project
    /// </summary>
    public class ConnectedFileDeletionStrategy : IFileDeletionStrategy
    {
        private readonly Workspace _workspace;

        /// <summary>
        /// Initializes a new instance of <see cref="ConnectedFileDeletionStrategy"/>
        /// </summary>
        /// <param name="workspace">The TFS workspace used for project operations</param>
        /// <exception cref="System.ArgumentNullException">Thrown when <paramref name="workspace"/> is null</exception>
        public ConnectedFileDeletionStrategy(Workspace workspace)
        {
            // A null workspace throws here, so HandleFileDeletion can rely on _workspace being
            // set.
            Check.NotNull(workspace, null);
            _workspace = workspace;
        }

        /// <summary>
        /// Check out the file in the TFS workspace and clear its read-only flag
        /// </summary>
        public void HandleFileDeletion(string filePath)
        {
            // Checks out first so the pending change is recorded in the workspace. Then the
            // read-only flag, which is normally set on files from a server workspace, is cleared
            // so the file can be changed locally.
            TfsService.CheckOut(_workspace, new[] { filePath });
            IO.FileUtils.ClearReadonly(filePath);
        }
    }
}
