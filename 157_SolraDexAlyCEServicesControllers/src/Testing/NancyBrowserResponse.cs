/*
 * Exposes a Nancy.Testing BrowserResponse as IBrowserResponse, passing status, content type and
 * headers straight through.
 */
using System;
using System.Collections.Generic;
using Nancy;
using Nancy.Testing;

namespace SolraDex.AlyCE.Services.Controllers.Testing
{
  public class NancyBrowserResponse
    : IBrowserResponse
  {
    private readonly BrowserResponse _response;

    public NancyBrowserResponse(BrowserResponse response)
    {
      if (response == null)
        throw new ArgumentNullException("response");

      _response = response;
    }

    public HttpStatusCode StatusCode
    {
      get { return _response.StatusCode; }
    }

    public string ContentType
    {
      get { return _response.ContentType; }
    }

    public IDictionary<string, string> Headers
    {
      get { return _response.Headers; }
    }

    public IBodyWrapper Body
    {
      get
      {
        // Each read of Body creates a new NancyBodyWrapper over the response body.
        var body = _response.Body;

        return new NancyBodyWrapper(body);
      }
    }
  }
}
