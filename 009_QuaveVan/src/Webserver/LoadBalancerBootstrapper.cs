/*
 * Sets up the Nancy web host. The root path comes from VBRPath, and static files are served from
 * the "cache" folder under the /image_cache path (only .ico files) and from the "www" folder. A
 * before-request hook redirects requests carrying an ssid to the server that owns that session,
 * unless the session belongs to this machine or the owner's address is local.
 */
using Nancy;
using Nancy.TinyIoc;
using Nancy.Bootstrapper;
using Nancy.Conventions;
using Nancy.Responses;

namespace QuaveVan.Webserver
{
    using System;

    public class LoadBalancerBootstrapper : DefaultNancyBootstrapper
    {
        protected override IRootPathProvider RootPathProvider
        {
            get{ 
                return new CustomRootPathProvider();
            }
        }
        protected override void ConfigureConventions(NancyConventions conventions)
        {
            base.ConfigureConventions(conventions);
            // Requests under /image_cache map to files in the cache folder below the root path,
            // limited to the ico extension.
            conventions.StaticContentsConventions.Add(StaticContentConventionBuilder.AddDirectory("image_cache", "cache", new string[] { "ico" }));
            conventions.StaticContentsConventions.Add(StaticContentConventionBuilder.AddDirectory("www"));
        }
        protected override void ApplicationStartup(TinyIoCContainer container, IPipelines pipelines)
        {
            // Returning null lets Nancy continue to normal routing; returning a response ends the
            // request with it.
            pipelines.BeforeRequest += (cx) =>
                    {
                        Response response = null;
                        try
                        {
                            if (cx.Request.Query.Count > 0)
                            {
                                HostLog.Info(string.Format("{0} Request: {1}", DateTime.Now, cx.Request.Url));
                                string ssid = cx.Request.Query["ssid"];
                                if (!string.IsNullOrEmpty(ssid))
                                {
                                    // Example: ssid "abc-123" is looked up as "abc". An unknown
                                    // key throws KeyNotFoundException, which the catch swallows,
                                    // so the request is served here.
                                    string id = ssid.Split('-')[0];
                                    if (Global.GlobalSessionDataDictionary[id].Server.Description.Contains(Environment.MachineName))
                                        return null; // session is from this server, do not redirect
                                    string rserver = Global.GlobalSessionDataDictionary[id].Server.BaseUri;
                                    if (!rserver.Contains("localhost") && !rserver.Contains("127.0.0.1"))
                                    {
                                        string url = cx.Request.Url.ToString();
                                        int portIndex = url.IndexOf("9090", StringComparison.InvariantCultureIgnoreCase);
                                        string redirect = rserver + (portIndex >= 0 ? url.Substring(portIndex + 4) : new Uri(url).PathAndQuery);
                                        HostLog.Info(string.Format("{0} LoadBalancer request redirect to: {1}", DateTime.Now, redirect));
                                        // Sent as 303 See Other.
                                        response = new RedirectResponse(redirect, RedirectResponse.RedirectType.SeeOther);
                                    }
                                }
                            }
                        }
                        catch (Exception)
                        {
                            // ignored
                        }
                        return response; 
                        };
                }
    }
}
