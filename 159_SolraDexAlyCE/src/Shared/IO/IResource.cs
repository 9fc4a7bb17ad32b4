namespace SolraDex.AlyCE.Shared.IO
{
    /// <summary>
    /// Marks the resources that IFileSystem.CreateResource hands out (files and folders).
    /// </summary>
    public interface IResource
    {
    }
}
