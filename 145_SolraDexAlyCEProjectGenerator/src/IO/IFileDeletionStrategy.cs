namespace SolraDex.AlyCE.ProjectGenerator.IO
{
    /// <summary>
    /// Decides what happens to a generated file that is being removed.
    /// </summary>
    public interface IFileDeletionStrategy
    {
        void HandleFileDeletion(string filePath);
    }
}
