/*
 * Browser variant of the generic wrapper that creates its own CLSFW_APPLICATION_BROWSER. It adds
 * URL opening and a URL property, both forwarded to the wrapped browser object.
 */
namespace SolraDex.AlyCE.IO.Application
{
    using FWBO_RESOURCE;

    internal class FrameworkApplicationBrowser : BaseFrameworkApplication<CLSFW_APPLICATION_BROWSER>, IFrameworkApplicationBrowser
    {
        public FrameworkApplicationBrowser()
            :base(new CLSFW_APPLICATION_BROWSER())
        {}

        #region Public

        public void OpenWithUrl(string url, bool synchronous = false)
        {
            AdaptedApplication.OpenWithUrl(url, synchronous);
        }

        public string Url
        {
            get { return AdaptedApplication.URL; }
            set { AdaptedApplication.URL = value; }
        }

        #endregion
    }
}
