/*
 * Exposes a RestSharp IRestResponse as IBrowserResponse and prints the response headers to the
 * console when they are read.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Nancy;
using RestSharp;

namespace SolraDex.AlyCE.Services.Controllers.Testing
{
  public class RestBrowserResponse
    : IBrowserResponse
  {
    private readonly IRestResponse _response;

    public RestBrowserResponse(IRestResponse response)
    {
      if (response == null)
        throw new ArgumentNullException("response");

      _response = response;
    }

    public HttpStatusCode StatusCode
    {
      // The numeric status value is cast straight to Nancy's HttpStatusCode.
      get { return (HttpStatusCode)_response.StatusCode; }
    }

    public string ContentType
    {
      get { return _response.ContentType; }
    }

    public IDictionary<string, string> Headers
    {
      get
      {
        var headers = _response.Headers;
        foreach(var h in headers)
          Console.WriteLine("<= : {0}", h);

        // Headers whose value is empty or not a string are dropped.
        var headersFiltered = headers.Where(p => !String.IsNullOrEmpty(p.Value as string));

        // A header name that appears twice in the response makes ToDictionary throw.
        return headersFiltered.ToDictionary(p => p.Name, p => (string)p.Value);
      }
    }

    public IBodyWrapper Body
    {
      get
      {
        // A response with null RawBytes makes RestBodyWrapper throw ArgumentNullException.
        var bytes = _response.RawBytes;

        return new RestBodyWrapper(bytes);
      }
    }
  }
}
