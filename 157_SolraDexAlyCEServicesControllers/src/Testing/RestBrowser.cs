/*
 * Sends real HTTP requests through RestSharp to a base address and turns Nancy BrowserContext
 * settings into a RestRequest. Each verb method calls Execute. Execute runs the context delegate,
 * builds the request, derives a Basic authenticator from the Authorization header and creates a
 * fresh RestClient. It then wraps the response.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Linq;
using Nancy;
using Nancy.Extensions;
using Nancy.IO;
using Nancy.Testing;
using RestSharp;
using RestSharp.Authenticators;

namespace SolraDex.AlyCE.Services.Controllers.Testing
{
  public class RestBrowser
    : IBrowser
  {
    private readonly string _httpAddress;

    public RestBrowser(string httpAddress)
    {
      // An empty address is rejected as well as null.
      if (String.IsNullOrEmpty(httpAddress))
        throw new ArgumentNullException("httpAddress");

      _httpAddress = httpAddress;
    }

    public IBrowserResponse Get(string path, Action<BrowserContext> browserContext)
    {
      return Execute(Method.GET, path, browserContext);
    }

    public IBrowserResponse Post(string path, Action<BrowserContext> browserContext)
    {
      return Execute(Method.POST, path, browserContext);
    }

    public IBrowserResponse Put(string path, Action<BrowserContext> browserContext)
    {
      return Execute(Method.PUT, path, browserContext);
    }

    public IBrowserResponse Delete(string path, Action<BrowserContext> browserContext)
    {
      return Execute(Method.DELETE, path, browserContext);
    }

    private IBrowserResponse Execute(Method method, string path, Action<BrowserContext> browserContext)
    {
      BrowserContext context;
      // The context filled by the delegate comes back out, so the authenticator reads the same
      // headers as the request.
      var request = CreateRequest(method, path, browserContext, out context);
      // A null authenticator means the request is sent without authentication.
      var authenticator = CreateAuthenticator(context);
      var client = new RestClient(_httpAddress)
      {
        Authenticator = authenticator
      };

      var resp = client.Execute(request);

      return new RestBrowserResponse(resp);
    }

    private RestRequest CreateRequest(Method method, string path, Action<BrowserContext> browserContext, out BrowserContext context)
    {
      if (browserContext == null)
        throw new ArgumentNullException("browserContext");

      context = new BrowserContext();
      browserContext(context);

      IBrowserContextValues browserContextValues = context;
      Url uri = new Uri(_httpAddress + "/api" + path);
      uri.Scheme = String.IsNullOrEmpty(browserContextValues.Protocol) ? uri.Scheme : browserContextValues.Protocol;
      uri.HostName = String.IsNullOrEmpty(browserContextValues.HostName) ? uri.HostName : browserContextValues.HostName;
      uri.Query = String.IsNullOrEmpty(uri.Query) ? (browserContextValues.QueryString ?? String.Empty) : uri.Query;

      var requestUri = (Uri)uri;
      var request = new RestRequest(requestUri, method);

      // Body is checked first: a stream body wins, then form values, then BodyString.
      if (browserContextValues.Body != null)
      {
        var bodyText = RequestStream.FromStream(browserContextValues.Body, 0, true).AsString();
        if (!String.IsNullOrEmpty(bodyText))
          request.AddParameter("body", bodyText, ParameterType.RequestBody);
      }
      else
      {
        var isFormRequest = !string.IsNullOrEmpty(browserContextValues.FormValues);
        var bodyText = isFormRequest ? browserContextValues.FormValues : browserContextValues.BodyString;
        bodyText = bodyText ?? String.Empty;
        if (isFormRequest)
        {
          // form content

          var pairs = bodyText.Split(new[] { '&' }, StringSplitOptions.RemoveEmptyEntries);
          foreach (var pair in pairs)
          {
            var kv = pair.Split(new[] { '=' }, StringSplitOptions.None);
            if (kv.Length != 2)
              throw new InvalidOperationException("pair.Length == 2");

            request.AddParameter(System.Net.WebUtility.UrlDecode(kv.First()), System.Net.WebUtility.UrlDecode(kv.Last()), ParameterType.GetOrPost);
          }
        }
        else
        {
          // plain request content
          if (!string.IsNullOrEmpty(bodyText))
            request.AddParameter("body", bodyText, ParameterType.RequestBody);
        }
      }

      // p matches the Accept header regardless of case.
      Func<KeyValuePair<string, IEnumerable<string>>, bool> p = h => String.Equals(h.Key, AcceptHeaderKey, StringComparison.OrdinalIgnoreCase);
      var headers = browserContextValues.Headers;
      // When no Accept header is present, text/html is added to the context's own header
      // collection.
      if (!headers.Any(p))
        headers.Add(AcceptHeaderKey, new[] { "text/html" });

      foreach (var header in headers)
      {
        // Authorization is left to the authenticator, and Accept-Encoding is not forwarded.
        if (String.Equals(AuthorizationHeaderKey, header.Key, StringComparison.OrdinalIgnoreCase) ||
            String.Equals(AcceptEncodingHeaderKey, header.Key, StringComparison.OrdinalIgnoreCase))
          continue;

        var param = new Parameter(
          header.Key,
          String.Join(",", header.Value),
          ParameterType.HttpHeader
        );
        Console.WriteLine("=> : {0}", param);
        request.AddParameter(param);
      }

      // http://restsharp.org/#data-formats
      var headerContentType = headers.Single(p);

      if (headerContentType.Value.Any(s => s.IndexOf("application/xml", StringComparison.OrdinalIgnoreCase) != -1))
      {
        // An XML Accept value selects Xml, and the assertion checks that JSON is not requested
        // alongside it.
        Debug.Assert(headerContentType.Value.All(s => s.IndexOf("application/json", StringComparison.OrdinalIgnoreCase) == -1));
        request.RequestFormat = DataFormat.Xml;
      }

      // This check runs after the XML one, so if both appear in a release build, Json is the
      // format applied.
      if (headerContentType.Value.Any(s => s.IndexOf("application/json", StringComparison.OrdinalIgnoreCase) != -1))
      {
        Debug.Assert(headerContentType.Value.All(s => s.IndexOf("application/xml", StringComparison.OrdinalIgnoreCase) == -1));
        request.RequestFormat = DataFormat.Json;
      }

      return request;
    }

    /// <summary>
    /// With no Authorization header, SingleOrDefault yields a default pair with a null key, and
    /// null is returned.
    /// </summary>
    private static IAuthenticator CreateAuthenticator(IBrowserContextValues context)
    {
      if (context == null)
        throw new ArgumentNullException("context");

      var headerAuthorization = context.Headers.SingleOrDefault(h => String.Equals(AuthorizationHeaderKey, h.Key, StringComparison.OrdinalIgnoreCase));
      if (String.IsNullOrEmpty(headerAuthorization.Key))
      {
        // No authentication
        return null;
      }

      var authorizationValue = (headerAuthorization.Value ?? new string[0]).SingleOrDefault() ?? String.Empty;
      if (!authorizationValue.StartsWith(BasicAuthKey))
      {
        // No authentication
        return null;
      }

      // The decoded UTF-8 text is split on ':'. The first part is the user and the last part is
      // the password, so "user:pw" gives user and pw.
      var authToken = authorizationValue.Substring(BasicAuthKey.Length).Trim();
      byte[] bytes = Convert.FromBase64String(authToken);
      var consolidated = System.Text.Encoding.UTF8.GetString(bytes);
      var keyValue = consolidated.Split(new[] { ':' }, StringSplitOptions.RemoveEmptyEntries);
      var user = keyValue.First();
      var pwd = keyValue.Last();

      return new HttpBasicAuthenticator(user, pwd);
    }

    private const string AcceptHeaderKey = "Accept";
    private const string AcceptEncodingHeaderKey = "Accept-Encoding";
    private const string AuthorizationHeaderKey = "Authorization";
    private const string BasicAuthKey = "Basic";
    private const string ContentTypeHeaderKey = "Content-Type";
  }
}
