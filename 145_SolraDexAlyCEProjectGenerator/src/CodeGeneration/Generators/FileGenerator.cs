using System;
using System.IO;
using System.Text;
using SolraDex.AlyCE.ProjectGenerator.IO;

namespace SolraDex.AlyCE.ProjectGenerator.CodeGeneration.Generators
{
    /// <summary>
    /// Writes generated files. A file that is already there is handed to the deletion strategy
    /// first (made writable, or checked out of source control) and then overwritten.
    /// </summary>
    internal abstract class FileGenerator
    {
        protected FileGenerator(IFileDeletionStrategy deletionStrategy)
        {
            DeleteFileStrategy = deletionStrategy ?? new DisconnectedFileDeletionStrategy();
        }

        /// <summary>
        /// What happens to a file before it is written again.
        /// </summary>
        protected IFileDeletionStrategy DeleteFileStrategy { get; private set; }

        protected void GenerateFile(string location, string content, Encoding encoding)
        {
            var directory = Path.GetDirectoryName(Path.GetFullPath(location));
            if (!string.IsNullOrEmpty(directory) && !Directory.Exists(directory))
                Directory.CreateDirectory(directory);
            if (File.Exists(location))
                DeleteFileStrategy.HandleFileDeletion(location);
            File.WriteAllText(location, content, encoding);
        }

        /// <summary>
        /// Same as above for content that saves itself to the given path.
        /// </summary>
        protected void GenerateFile(string location, Action<string> save)
        {
            var directory = Path.GetDirectoryName(Path.GetFullPath(location));
            if (!string.IsNullOrEmpty(directory) && !Directory.Exists(directory))
                Directory.CreateDirectory(directory);
            if (File.Exists(location))
                DeleteFileStrategy.HandleFileDeletion(location);
            save(location);
        }
    }
}
