/*
 * Declares the public application contracts. A disposable base carries the open calls and launch
 * settings. Browser and Excel extensions add URL opening and a file open without an application
 * path.
 */
namespace SolraDex.AlyCE.IO.Application
{
    using System;
    using Shared.IO;

    public interface IFrameworkApplication : IDisposable
    {
        void Open(bool synchronous = false);
        void Open(string applicationPath, bool synchronous = false);
        void OpenWithFile(string applicationPath, IFile file, bool synchronous = false);
        string AdditionalParameters { get; set; }
        IFile FileToOpen { get; set; }
        bool SyncExecute { get; set; }
        bool IsInstalled { get; }
    }

    public interface IFrameworkApplicationBrowser : IFrameworkApplication
    {
        void OpenWithUrl(string url, bool synchronous = false);

        string Url { get; set; }
    }
    public interface IFrameworkApplicationExcel : IFrameworkApplication {
        void OpenWithFile(Shared.IO.IFile file, bool synchronous = false);
    }
}
