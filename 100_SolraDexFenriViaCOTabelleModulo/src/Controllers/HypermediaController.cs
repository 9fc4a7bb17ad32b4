/*
 * Exposes four POST operations on a hypermedia resource, each addressed as /hypermedia/{IdMedia}
 * and told apart by the _op query value. The constructor registers one handler per operation
 * through AddToPost, pairing each with a route template and a predicate that picks it when _op
 * matches. Every handler checks the IdMedia route variable, wraps it with the extra request
 * parameters into GetHypermediaParams, asks HypermediaManager for a result and turns that result
 * into a Nancy Response. The two media operations either stream the file at the result's resource
 * path or send it serialized inside a DTO, depending on whether XML or JSON was requested.
 */
using System;
using System.Diagnostics;
using System.IO;
using Nancy;
using SolraDex.FenriVia.CO_TabelleModulo.Managers;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Common.DTO;
using SolraDex.AlyCE.Services.Common.Exceptions;
using SolraDex.AlyCE.Services.Common.Results;
using SolraDex.AlyCE.Services.Controllers;
using SolraDex.AlyCE.Services.Controllers.Helpers;

namespace SolraDex.FenriVia.CO_TabelleModulo.Controllers
{
    public class HypermediaController : V1Controller
    {
        #region Fields
        internal const string Name = "Hypermedia";
        /// <summary>
        /// Operation names: each one is the route name passed to AddToPost, sits inside its route
        /// template, and is the value the _op query parameter must equal, ignoring case, for that
        /// route to match.
        /// </summary>
        internal const string DefaultPath = "defaultpath";
        internal const string DefaultMedia = "defaultmedia";
        internal const string AllPaths = "allpaths";
        internal const string AllMedias = "allmedias";
        /// <summary>
        /// Key of the route variable that carries the media identifier; it is also quoted in the
        /// bad-request message when that variable is missing or empty.
        /// </summary>
        internal const string IdMedia = "IdMedia";
        #endregion

        #region Vars
        /// <summary>
        /// Reports the HasHypermedia request context to the V1Controller base as this controller's
        /// capability.
        /// </summary>
        public override RequestContext Capabilities { get { return RequestContext.HasHypermedia; } }
        #endregion

        #region Constructors
        // POST /hypermedia/{IdMedia}?_op=allpaths
        // POST /hypermedia/{IdMedia}?_op=allmedias
        // POST /hypermedia/{IdMedia}?_op=defaultpath
        // POST /hypermedia/{IdMedia}?_op=defaultmedia

        public HypermediaController()
        {
            #region POST /hypermedia/{IdMedia}?_op=defaultpath
            ConfigureGetDefaultPath();            
            #endregion

            #region POST /hypermedia/{IdMedia}?_op=defaultmedia
            ConfigureGetDefaultMedia();
            #endregion

            #region POST /hypermedia/{IdMedia}?_op=allpaths
            ConfigureGetAllPaths();
            #endregion

            #region POST /hypermedia/{IdMedia}?_op=allmedias
            ConfigureGetAllMedias();
            #endregion

        }

        /// <summary>
        /// Registers defaultpath; its handler passes the manager's result through, copying only the
        /// content type and status code onto the response.
        /// </summary>
        private void ConfigureGetDefaultPath()
        {
            Func<RequestParams<HypermediaManager>, Response> getDefaultPath = r =>
            {
                var urlMedia = (string)((dynamic)r.UrlVariables)[IdMedia];
                // A null or empty identifier ends the request with BadRequestException before the
                // manager is called, so the manager never receives an empty id from this route.
                if (string.IsNullOrEmpty(urlMedia))
                {
                    var message = string.Format("mandatory parameter '{0}' not specified", IdMedia);
                    throw new BadRequestException(message);
                }
                var p = new GetHypermediaParams(urlMedia, r.AdditionalParams);
                var result = r.Manager.GetDefaultPath(p);
                // The assertion only runs in debug builds; in a release build a null result would
                // fail on the next line when Content is read.
                Debug.Assert(result != null, "result != null");

                // The cast relies on the result's Content being a Nancy Response or convertible to
                // one; its content type and status code are then set from the result.
                var response = (Response)result.Content;
                
                response.ContentType = result.ContentType;
                response.StatusCode = (HttpStatusCode)result.StatusCode;
                return response;
            };
            // All four operations share the {IdMedia} path, so the predicate decides which handler
            // runs: it reads _op from the query string and compares it with the operation name
            // ignoring case, so ?_op=DefaultPath selects this route and ?_op=allpaths does not.
            AddToPost(DefaultPath, getDefaultPath,
                $"{{{IdMedia}}}{{._op={DefaultPath}?}}",
                ctx => {
                    DynamicDictionary query = ctx.Request.Query;
                    string op = RequestUtils.TryGetDynamicValue<string>(query, "_op");
                    return string.Equals(DefaultPath, op, StringComparison.OrdinalIgnoreCase);
                });
        }

        /// <summary>
        /// Same flow as defaultpath, but the result comes from the manager's GetAllPaths.
        /// </summary>
        private void ConfigureGetAllPaths()
        {
            Func<RequestParams<HypermediaManager>, Response> GetAllPaths = r =>
            {
                var urlMedia = (string)((dynamic)r.UrlVariables)[IdMedia];
                if (string.IsNullOrEmpty(urlMedia))
                {
                    var message = string.Format("mandatory parameter '{0}' not specified", IdMedia);
                    throw new BadRequestException(message);
                }
                var p = new GetHypermediaParams(urlMedia, r.AdditionalParams);
                var result = r.Manager.GetAllPaths(p);
                Debug.Assert(result != null, "result != null");

                var response = (Response)result.Content;

                response.ContentType = result.ContentType;
                response.StatusCode = (HttpStatusCode)result.StatusCode;

                return response;
            };
            AddToPost(AllPaths, GetAllPaths,
                $"{{{IdMedia}}}{{._op={AllPaths}?}}",
                ctx => {
                    DynamicDictionary query = ctx.Request.Query;
                    string op = RequestUtils.TryGetDynamicValue<string>(query, "_op");
                    return string.Equals(AllPaths, op, StringComparison.OrdinalIgnoreCase);
                });
        }

        /// <summary>
        /// Registers defaultmedia; unlike the path operations, a successful result is answered with
        /// the file named by the result's ResourcePath rather than with its Content.
        /// </summary>
        private void ConfigureGetDefaultMedia()
        {
            Func<RequestParams<HypermediaManager>, Response> GetDefaultMedia = r =>
            {
                var urlMedia = (string)((dynamic)r.UrlVariables)[IdMedia];
                if (string.IsNullOrEmpty(urlMedia))
                {
                    var message = string.Format("mandatory parameter '{0}' not specified", IdMedia);
                    throw new BadRequestException(message);
                }
                var p = new GetHypermediaParams(urlMedia, r.AdditionalParams);
                var result = r.Manager.GetDefaultMedia(p);
                Debug.Assert(result != null, "result != null");

                Response response;
                // The status is read once and applied at the end, because every branch below
                // yields a Response that would otherwise carry its own status.
                var status = (HttpStatusCode)result.StatusCode;
                if (status == HttpStatusCode.OK)
                {
                    // For an XML or JSON request the file is not streamed; its bytes and metadata
                    // are packed into a FileResourceDTO and serialized in the requested format.
                    if (ResponseUtils.IsXmlRequest(this) || ResponseUtils.IsJsonRequest(this))
                    {
                        var fileInfo = new FileInfo(result.ResourcePath);
                        // LastModified is the file's UTC last-write time in ticks, written as
                        // lowercase hexadecimal, e.g. 4096 ticks gives "1000"; the same string
                        // serves as the ETag, so both change whenever the file is rewritten.
                        var lastModified = fileInfo.LastWriteTimeUtc.Ticks.ToString("x");
                        var content = File.ReadAllBytes(result.ResourcePath);
                        // The MIME type is derived from the resource path through MimeTypes, not
                        // taken from the result's ContentType.
                        var mime = MimeTypes.GetMimeType(result.ResourcePath);
                        var dto = new FileResourceDTO
                        {
                            Content = content,
                            ContentType = mime,
                            LastModified = lastModified,
                            ETag = lastModified,
                            ContentLength = fileInfo.Length
                        };
                        response = ResponseUtils.Serialize(this, dto);
                    }
                    else
                    {
                        // Any other requested format gets the file itself through ResourceHelper,
                        // which is handed the current Nancy Context.
                        response = ResourceHelper.CreateFileResponse(result.ResourcePath, Context);
                    }
                }
                else
                {
                    // A non-OK result carries its own body in Content, so this branch falls back
                    // to the pass-through used by the path operations.
                    response = (Response)result.Content;
                    response.ContentType = result.ContentType;
                }

                response.StatusCode = status;
                return response;
            };
            AddToPost(DefaultMedia, GetDefaultMedia,
                $"{{{IdMedia}}}{{._op={DefaultMedia}?}}",
                ctx => {
                    DynamicDictionary query = ctx.Request.Query;
                    string op = RequestUtils.TryGetDynamicValue<string>(query, "_op");
                    return string.Equals(DefaultMedia, op, StringComparison.OrdinalIgnoreCase);
                });
        }

        /// <summary>
        /// Registers allmedias with the same response handling as defaultmedia; only the manager
        /// call, GetAllMedias, differs.
        /// </summary>
        private void ConfigureGetAllMedias()
        {
            Func<RequestParams<HypermediaManager>, Response> getAllMedias = r =>
            {
                var urlMedia = (string)((dynamic)r.UrlVariables)[IdMedia];
                if (string.IsNullOrEmpty(urlMedia))
                {
                    var message = string.Format("mandatory parameter '{0}' not specified", IdMedia);
                    throw new BadRequestException(message);
                }
                var p = new GetHypermediaParams(urlMedia, r.AdditionalParams);
                var result = r.Manager.GetAllMedias(p);
                Debug.Assert(result != null, "result != null");

                Response response;
                var status = (HttpStatusCode)result.StatusCode;
                if (status == HttpStatusCode.OK)
                {
                    if (ResponseUtils.IsXmlRequest(this) || ResponseUtils.IsJsonRequest(this))
                    {
                        var fileInfo = new FileInfo(result.ResourcePath);
                        var lastModified = fileInfo.LastWriteTimeUtc.Ticks.ToString("x");
                        var content = File.ReadAllBytes(result.ResourcePath);
                        var mime = MimeTypes.GetMimeType(result.ResourcePath);
                        var dto = new FileResourceDTO
                        {
                            Content = content,
                            ContentType = mime,
                            LastModified = lastModified,
                            ETag = lastModified,
                            ContentLength = fileInfo.Length
                        };
                        response = ResponseUtils.Serialize(this, dto);
                    }
                    else
                    {
                        response = ResourceHelper.CreateFileResponse(result.ResourcePath, Context);
                    }
                }
                else
                {
                    response = (Response)result.Content;
                    response.ContentType = result.ContentType;
                }

                response.StatusCode = status;
                return response;
            };
            AddToPost(AllMedias, getAllMedias,
                $"{{{IdMedia}}}{{._op={AllMedias}?}}",
                ctx => {
                    DynamicDictionary query = ctx.Request.Query;
                    string op = RequestUtils.TryGetDynamicValue<string>(query, "_op");
                    return string.Equals(AllMedias, op, StringComparison.OrdinalIgnoreCase);
                });
        }

        #endregion

        #region Methods
        #endregion
    }
}
