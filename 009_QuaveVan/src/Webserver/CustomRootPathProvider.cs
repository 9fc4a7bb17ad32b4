using System;
using Nancy;

namespace QuaveVan.Webserver
{
    /// <summary>
    /// Custom root path provider.
    /// </summary>
    public class CustomRootPathProvider : IRootPathProvider
    {
        public string GetRootPath()
        {
            // Static content and the root path both come from the VBRPath environment variable.
            return Environment.GetEnvironmentVariable("VBRPath");
        }
    }
}
