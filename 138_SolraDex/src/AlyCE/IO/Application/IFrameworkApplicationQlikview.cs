/*
 * Declares a disposable application contract that gathers files into a zip-typed collection,
 * exposes an edit flag and a saved file, and opens a file using user credentials.
 */
namespace SolraDex.AlyCE.IO.Application
{
    /// <summary>
    /// Implementers must also provide every IFrameworkApplication member and Dispose.
    /// </summary>
    public interface IFrameworkApplicationQlikview : IFrameworkApplication, System.IDisposable
    {
        bool EditEnabled { get; set; }
        SolraDex.AlyCE.Shared.IO.IFile SavedFile { get; }
        void AddBIFile(SolraDex.AlyCE.Shared.IO.IFile file);
        void AddServerAbsoluteBIFile(string fileName);
        SolraDex.AlyCE.Shared.IO.IFileZIP BIFiles { get; }
        void ClearFiles();
        bool QlikViewOpen(SolraDex.AlyCE.Shared.IO.IFile file, string user, string password, string serial = "");
    }
}
