/*
 * Serves files over HTTP through Nancy routes. GET /image_cache/{img} reads a file from the
 * configured image folder, and GET /hypermedia takes a file path from the hypermedia caching
 * provider, looked up by the query value f. Both routes build an ETag from the file's last write
 * time, answer 304 when CacheHelpers reports the client copy is current, set the download headers,
 * and stream the file only when Nancy writes the body. POST /log accepts any request.
 * IsInsideFolder keeps the image route inside its folder.
 */
using System;
using System.IO;
using Nancy;
using Nancy.Helpers;
using NLog;
using System.Linq;
using System.Net;
using HttpStatusCode = Nancy.HttpStatusCode;

namespace WPF_Dispatch.NancyWebServer
{
    public class WebServerModule : NancyModule
    {
        public WebServerModule()
        {
            // The route segment is appended to the configured folder. The containment check below
            // rejects names that resolve elsewhere, such as "../x.png".
            Get["/image_cache/{img}"] = param =>
            {
                var fullPath = CSettaggi.Settaggi.ImgSavePath+Path.DirectorySeparatorChar+param.img;
                // Each failing check returns 404. fullPath always contains at least the separator,
                // so the empty test never fires here.
                if (string.IsNullOrEmpty(fullPath) || !IsInsideFolder(CSettaggi.Settaggi.ImgSavePath, (string)fullPath) || !File.Exists(fullPath))
                {
                    CGlobalLog.Weblog.Warn("Get image from cache File fullPath==null or File not exist " + fullPath);
                    return HttpStatusCode.NotFound;
                }

                Context.Response = new Nancy.Response();

                var file = new FileInfo(fullPath);
                var lastModified = file.LastWriteTimeUtc;
                // The tag is the quoted hex tick count of the UTC write time; for example, 255
                // ticks gives "ff" in quotes. A rewrite that keeps the same timestamp keeps the
                // same tag.
                var etag = '"' + lastModified.Ticks.ToString("x") + '"';
                var lastModifiedString = lastModified.ToString("R");
                var length = file.Length;

                // On a match, the 304 returns before any body headers or content are set, and the
                // content type is cleared.
                if (CacheHelpers.ReturnNotModified(etag, lastModified, Context))
                {
                    Context.Response.StatusCode = HttpStatusCode.NotModified;
                    Context.Response.ContentType = null;
                    return Context.Response;
                }

                Context.Response.Headers["ETag"] = etag;
                Context.Response.Headers["Last-Modified"] = lastModifiedString;
                Context.Response.Headers["Content-Length"] = length.ToString();
                Context.Response.Headers["Content-Disposition"] = @"inline;filename=""" + param.img + @"""";
                Context.Response.Headers["X-Content-Type-Options"] = "nosniff";
                Context.Response.Headers["Accept-Ranges"] = "bytes";

                Context.Response.ContentType = MimeTypeProvider.Instance.Get(param.img);

                // A zero-length file yields 204, which discards the response and headers built
                // above.
                if (length > 0)
                {
                    Context.Response.Contents = stream =>
                                               {
                                                 // The file is opened only when Nancy writes the
                                                 // body, so it can vanish or change size after the
                                                 // checks.
                                                 using (var fileStream = File.OpenRead(fullPath))
                                                     fileStream.CopyTo(stream);
                                               };
                }
                else
                {
                    return HttpStatusCode.NoContent;
                }
                
                Context.Response.StatusCode = Nancy.HttpStatusCode.OK;
                return Context.Response;
            };

            Get["/hypermedia"] = _ =>
            {

                CGlobalLog.Weblog.Debug("Handler /hypermedia{0}", Context.Request.Url.Query);
                // Only a request with no query string at all is rejected here. If f is absent, its
                // null Value still goes to the provider.
                if (Context.Request.Query.Count < 1) return HttpStatusCode.NotFound;

                string fileUri = Context.Request.Query["f"].Value;   
                // The cast with as turns a missing entry or a non-string value into null, which
                // takes the 404 branch.
                var fullPath = HypermidiaCachingProvider.Instance.GetItem(fileUri) as string;
                if (string.IsNullOrEmpty(fullPath) || !File.Exists(fullPath))
                {
                    CGlobalLog.Weblog.Warn("Hypermedia file not found or not in cache: {0}", fullPath);
                    return HttpStatusCode.NotFound;
                }
                // The file name from the resolved path sets Content-Disposition and the MIME type,
                // as img does in the image route.
                var param = Path.GetFileName(fullPath);
                Context.Response = new Nancy.Response();


                var file = new FileInfo(fullPath);
                var lastModified = file.LastWriteTimeUtc;
                var etag = '"' + lastModified.Ticks.ToString("x") + '"';
                var lastModifiedString = lastModified.ToString("R");
                var length = file.Length;

                if (CacheHelpers.ReturnNotModified(etag, lastModified, Context))
                {
                    Context.Response.StatusCode = HttpStatusCode.NotModified;
                    Context.Response.ContentType = null;
                    return Context.Response;
                }

                Context.Response.Headers["ETag"] = etag;
                Context.Response.Headers["Last-Modified"] = lastModifiedString;
                Context.Response.Headers["Content-Length"] = length.ToString();
                Context.Response.Headers["Content-Disposition"] = @"inline;filename=""" + param + @"""";
                Context.Response.Headers["X-Content-Type-Options"] = "nosniff";
                Context.Response.Headers["Accept-Ranges"] = "bytes";

                Context.Response.ContentType = MimeTypeProvider.Instance.Get(param);

                if (length > 0)
                {
                    Context.Response.Contents = stream =>
                    {
                        using (var fileStream = File.OpenRead(fullPath))
                            fileStream.CopyTo(stream);
                    };
                }
                else
                {
                    return HttpStatusCode.NoContent;
                }

                Context.Response.StatusCode = Nancy.HttpStatusCode.OK;
                return Context.Response;

            };

            Post["/log"] = _ =>
            {                
                // Returns 200 for any body, without reading it.
                return HttpStatusCode.OK;
            };            


        }

        /// <summary>
        /// GetFullPath resolves ".." segments before the comparison. Adding the separator to the
        /// base stops a sibling such as "img2" from matching "img". The length test rejects the
        /// folder itself. Case is ignored, and any exception from an invalid path gives false.
        /// </summary>
        private static bool IsInsideFolder(string folder, string path)
        {
            try
            {
                var baseFull = Path.GetFullPath(folder + Path.DirectorySeparatorChar);
                var full = Path.GetFullPath(path);
                return full.Length > baseFull.Length
                       && full.StartsWith(baseFull, StringComparison.OrdinalIgnoreCase);
            }
            catch (Exception)
            {
                return false;
            }
        }

    }
}
