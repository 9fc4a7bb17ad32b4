using System;
using Newtonsoft.Json;
using RestSharp;

namespace SolraDex.Alyante.GDPR.IO.Swagger.Client
{
    /// <summary>
    /// Creates the exception to raise for a failed API call
    /// </summary>
    public delegate Exception ExceptionFactory(string methodName, IRestResponse response);
}
