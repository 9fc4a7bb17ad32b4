/*
 * Carries one request's inputs, together with the resulting status and headers, to subscribers of
 * HttpUtils.Response. The event is raised right after each send and before the status is checked,
 * so failed, throttled and redirected responses are reported too, with each retry or redirect hop
 * as its own event.
 */
using System;
using System.Net;
using System.Net.Http;
using System.Net.Http.Headers;
using SolraDex.EasyCRM.EasyLink.Contracts;
using SolraDex.EasyCRM.EasyLink.DataModels.Authentication;

namespace SolraDex.EasyCRM.EasyLink.Utils
{
    public class HttpResponseEventArgs : EventArgs
    {
        public HttpResponseEventArgs(Uri requestUrl, HttpMethod requestMethod, string requestApplicationName, IWebApiClientOptions requestOptions, IAuthTokenContainer requestAuthTokenContainer, object requestPayload, HttpStatusCode responseStatusCode, HttpResponseHeaders responseHeaders)
        {
            RequestUrl = requestUrl;
            RequestMethod = requestMethod;
            RequestApplicationName = requestApplicationName;
            RequestOptions = requestOptions;
            RequestAuthTokenContainer = requestAuthTokenContainer;
            RequestPayload = requestPayload;
            ResponseStatusCode = responseStatusCode;
            ResponseHeaders = responseHeaders;
        }
        
        public Uri RequestUrl { get; }
        public HttpMethod RequestMethod { get; }
        public string RequestApplicationName { get; }
        public IWebApiClientOptions RequestOptions { get; }
        public IAuthTokenContainer RequestAuthTokenContainer { get; }
        /// <summary>
        /// The object before JSON serialization, or null for a request with no body.
        /// </summary>
        public object RequestPayload { get; }
        public HttpStatusCode ResponseStatusCode { get; }
        public HttpResponseHeaders ResponseHeaders { get; }
    }
}
