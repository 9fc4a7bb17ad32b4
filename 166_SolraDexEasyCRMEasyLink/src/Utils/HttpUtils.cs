/*
 * Builds and sends HTTP requests and maps their responses. ExecuteRequest creates a fresh
 * HttpClient from the replaceable handler factory, applies headers through SetHeaders, serializes
 * any payload to JSON and sends it. It then raises the static Response event and handles the
 * status: a 429 waits and retries, a 301 or 308 is followed by hand to the Location header, and
 * other failures become HttpException. The generic overload also converts a successful body to the
 * requested type. Redirects are handled here and not by the handler, and GetNewHttpClient enforces
 * this by rejecting handlers with AllowAutoRedirect enabled.
 */
using log4net;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Net;
using System.Net.Http;
using System.Net.Http.Headers;
using System.Net.NetworkInformation;
using System.Text;
using System.Threading;
using System.Threading.Tasks;
using System.Web;
using SolraDex.EasyCRM.EasyLink.Contracts;
using SolraDex.EasyCRM.EasyLink.DataModels.Authentication;

namespace SolraDex.EasyCRM.EasyLink.Utils
{
    public static class HttpUtils
    {
        private static readonly ILog _log = LogManager.GetLogger(typeof(HttpUtils));

        public static string GetLocalIpv4(NetworkInterfaceType? type = null)
        {
            foreach (NetworkInterface item in NetworkInterface.GetAllNetworkInterfaces())
            {
                if (type.HasValue && item.NetworkInterfaceType != type.Value)
                    continue;

                if (item.OperationalStatus != OperationalStatus.Up)
                    continue;

                var ipProps = item.GetIPProperties();
                // An interface with no gateway address, as loopback usually is, is skipped even
                // when it is up.
                if (ipProps.GatewayAddresses.FirstOrDefault() == null)
                    continue;

                // Only the first InterNetwork (IPv4) address of the chosen interface is returned;
                // IPv6 addresses are passed over.
                foreach (var addr in ipProps.UnicastAddresses)
                {
                    if (addr.Address.AddressFamily == System.Net.Sockets.AddressFamily.InterNetwork)
                    {
                        return addr.Address.ToString();
                    }
                }
            }

            return "127.0.0.1";
        }

        /// <summary>
        /// Default handler factory. It must produce handlers with AllowAutoRedirect false, because
        /// GetNewHttpClient rejects any other.
        /// </summary>
        private static Func<HttpClientHandler> _httpClientHandlerFactory = () => new HttpClientHandler { AllowAutoRedirect = false };

        public static Func<HttpClientHandler> HttpClientHandlerFactory
        {
            get => _httpClientHandlerFactory;
            // Assigning null throws, so the factory is never null when GetNewHttpClient calls it.
            set => _httpClientHandlerFactory = value ?? throw new InvalidOperationException("The HTTP client factory MUST be not null");
        }

        /// <summary>
        /// Each call builds a new handler and client. ExecuteRequest disposes them after one
        /// attempt, and its recursive retries or redirects open their own.
        /// </summary>
        public static HttpClient GetNewHttpClient()
        {
            var handler = HttpClientHandlerFactory();
            // ExecuteRequest follows 301 and 308 itself, resending with the same method and
            // payload, so a handler that redirects on its own is refused.
            if (handler.AllowAutoRedirect)
                throw new InvalidOperationException("The HttpClientHandler MUST NOT allow auto redirect (property 'AllowAutoRedirect'). \r\n" +
                                                    "This is due to the fact that an automatic HTTP redirection is not correctly handled for POST and DELETE methods (the redirection would be executed as a GET, which would break the flow execution).\r\n" +
                                                    "If the auto-redirect behaviour is needed, let the internal logics of EasyLink handle redirections:\r\n" +
                                                    "1- Set 'HttpClientHandler.AllowAutoRedirect = false'\r\n" +
                                                    "2- Do not change the default value (true) of 'IWebApiClientAuthenticatedProxy.Options.AllowAutoRedirect'");

            return new HttpClient(handler);
        }

        /// <summary>
        /// Serializes through JsonUtils.ToJson into a UTF-8 application/json body; a null object
        /// throws instead of producing an empty body.
        /// </summary>
        public static StringContent ToJsonContent(this object obj)
        {
            if (obj == null)
                throw new ArgumentNullException(nameof(obj));

            var json = obj.ToJson();
            return new StringContent(json, Encoding.UTF8, "application/json");
        }

        /// <summary>
        /// Static, so handlers receive responses from every client in the process; the sender
        /// argument is always null.
        /// </summary>
        public static event EventHandler<HttpResponseEventArgs> Response;

        private static void OnResponse(HttpResponseEventArgs args)
        {
            // Subscriber exceptions are logged and swallowed, so a failing handler cannot abort
            // the request or hide its status.
            try
            {
                Response?.Invoke(null, args);
            }
            catch (Exception exc)
            {
                _log.Error(nameof(OnResponse), exc);
            }
        }

        /// <summary>
        /// Sends a request whose response body is ignored on success. On failure, the body is read
        /// only to add it to the HttpException message.
        /// </summary>
        public static async Task ExecuteRequest(this Uri url, HttpMethod method, string applicationName, IWebApiClientOptions options, IAuthTokenContainer authTokenContainer, object payload = null)
        {
            if (url == null)
                throw new ArgumentNullException(nameof(url));

            using (var httpClient = GetNewHttpClient())
            {
                // Headers go on DefaultRequestHeaders of this single-use client, so they apply to
                // this request only.
                httpClient.DefaultRequestHeaders.SetHeaders(applicationName, options, authTokenContainer);
                var request = new HttpRequestMessage(method, url);
                if (payload != null) request.Content = payload.ToJsonContent();
                var content = await httpClient.SendAsync(request);
                // Raised once per attempt; a retried or redirected call raises it again from its
                // own recursive invocation.
                OnResponse(new HttpResponseEventArgs(url, method, applicationName, options, authTokenContainer,
                    payload, content.StatusCode, content.Headers));

                if (!content.IsSuccessStatusCode)
                {
                    // When WaitAndRetryOn429 is set, the thread waits as long as WaitAfter429
                    // decides and the same request is sent again by recursion, as many times as
                    // the server keeps answering 429.
                    if (content.StatusCode == (HttpStatusCode) 429 && options.WaitAndRetryOn429) //TooManyRequests
                    {
                        WaitAfter429(content);
                        await ExecuteRequest(url, method, applicationName, options, authTokenContainer, payload);
                    }
                    else if ((content.StatusCode == HttpStatusCode.MovedPermanently || content.StatusCode == (HttpStatusCode) 308) && options.AllowAutoRedirect) //308: Permanent Redirect
                    {
                        if (content.Headers.Location == null)
                            throw new InvalidOperationException($"The server responded with a '{content.StatusCode}' (HTTP {(int) content.StatusCode}) status code when invoking '{url}', but the returned location is empty, and the client cannot proceed with a redirection.");
                        // Guards only against a Location equal to the URL just requested; the next
                        // hop is a new recursive call with its own client.
                        if (content.Headers.Location == url)
                            throw new InvalidOperationException($"The server responded with a '{content.StatusCode}' (HTTP {(int)content.StatusCode}) status code when invoking '{url}', but the returned location is identical to the current location. This would cause an infinite redirection loop, and so the client refused to proceed.");
                        url = content.Headers.Location;
                        await ExecuteRequest(url, method, applicationName, options, authTokenContainer, payload);
                    }
                    else
                    {
                        // Reads the body on a best-effort basis to append it to the message. A
                        // read failure is printed to the console, and the HttpException is still
                        // thrown with the status and reason.
                        string responseContent = null;
                        try
                        {
                            responseContent = await content.Content.ReadAsStringAsync();
                            if (!string.IsNullOrWhiteSpace(responseContent))
                                responseContent = "\r\n" + responseContent;
                        }
                        catch (Exception exc)
                        {
                            Console.WriteLine(exc.ToString());
                        }
                        // The System.Web HttpException carries the numeric status, for example
                        // 404, with a message made of the status, the reason phrase and any body.
                        throw new HttpException((int) content.StatusCode, $"HTTP {(int) content.StatusCode}: {content.ReasonPhrase}." + responseContent);
                    }
                }
            }
        }

        /// <summary>
        /// Follows the same flow as the untyped overload, but reads the body before the status
        /// check, so every error message includes it, and converts a successful body to TResult.
        /// </summary>
        public static async Task<TResult> ExecuteRequest<TResult>(this Uri url, HttpMethod method, string applicationName, IWebApiClientOptions options, IAuthTokenContainer authTokenContainer, object payload = null)
        {
            if (url == null)
                throw new ArgumentNullException(nameof(url));

            using (var httpClient = GetNewHttpClient())
            {
                httpClient.DefaultRequestHeaders.SetHeaders(applicationName, options, authTokenContainer);
                var request = new HttpRequestMessage(method, url);
                if (payload != null) request.Content = payload.ToJsonContent();
                var content = await httpClient.SendAsync(request);
                OnResponse(new HttpResponseEventArgs(url, method, applicationName, options, authTokenContainer,
                    payload, content.StatusCode, content.Headers));
                var responseContent = await content.Content.ReadAsStringAsync();

                if (!content.IsSuccessStatusCode)
                {
                    if (content.StatusCode == (HttpStatusCode) 429 && options.WaitAndRetryOn429) //TooManyRequests
                    {
                        WaitAfter429(content);
                        return await ExecuteRequest<TResult>(url, method, applicationName, options, authTokenContainer, payload);
                    }
                    if ((content.StatusCode == HttpStatusCode.MovedPermanently || content.StatusCode == (HttpStatusCode) 308) && options.AllowAutoRedirect) //308: Permanent Redirect
                    {
                        if (content.Headers.Location == null)
                            throw new InvalidOperationException($"The server responded with a '{content.StatusCode}' (HTTP {(int) content.StatusCode}) status code when invoking '{url}', but the returned location is empty, and the client cannot proceed with a redirection.");
                        if (content.Headers.Location == url)
                            throw new InvalidOperationException($"The server responded with a '{content.StatusCode}' (HTTP {(int)content.StatusCode}) status code when invoking '{url}', but the returned location is identical to the current location. This would cause an infinite redirection loop, and so the client refused to proceed.");
                        url = content.Headers.Location;
                        return await ExecuteRequest<TResult>(url, method, applicationName, options, authTokenContainer, payload);
                    }
                    throw new HttpException((int)content.StatusCode, $"HTTP {(int)content.StatusCode}: {content.ReasonPhrase}.\r\nContent:\r\n{responseContent}");
                }

                // For string the raw body is returned, JObject and JArray are parsed through
                // JsonUtils (null for a blank body), and any other type goes through
                // JsonConvert.DeserializeObject.
                if (typeof(TResult) == typeof(string))
                {
                    return (TResult) (object) responseContent;
                }
                if (typeof(TResult) == typeof(JObject))
                {
                    return (TResult) (object) responseContent.ToJObject();
                }
                if (typeof(TResult) == typeof(JArray))
                {
                    return (TResult) (object) responseContent.ToJArray();
                }

                return JsonConvert.DeserializeObject<TResult>(responseContent);
            }
        }

        /// <summary>
        /// Sets the wait length. An absolute Retry-After date gives its distance from now, a delta
        /// gives that span, and a missing header or a date already past gives 60 seconds; for
        /// example, Retry-After: 5 waits 5 seconds.
        /// </summary>
        private static void WaitAfter429(HttpResponseMessage content)
        {
            var waitDelta = TimeSpan.FromSeconds(60); //default
            if (content.Headers.RetryAfter != null)
            {
                if (content.Headers.RetryAfter.Date.HasValue)
                {
                    waitDelta = content.Headers.RetryAfter.Date.Value - DateTime.UtcNow;
                }
                else if (content.Headers.RetryAfter.Delta.HasValue)
                {
                    waitDelta = content.Headers.RetryAfter.Delta.Value;
                }

                if (waitDelta < TimeSpan.Zero)
                    waitDelta = TimeSpan.FromSeconds(60); //default
            }

            Thread.Sleep(waitDelta);
        }

        /// <summary>
        /// Adds Accept entries for JSON, plain text and any type, then the credential header, the
        /// Crm-ApplicationName header and the option headers; blank values are skipped rather than
        /// sent empty.
        /// </summary>
        public static void SetHeaders(this HttpRequestHeaders headers, string applicationName, IWebApiClientOptions options, IAuthTokenContainer authTokenContainer)
        {
            if (headers == null)
                throw new ArgumentNullException(nameof(headers));

            headers.Accept.Add(new MediaTypeWithQualityHeaderValue("application/json"));
            headers.Accept.Add(new MediaTypeWithQualityHeaderValue("text/plain"));
            headers.Accept.Add(new MediaTypeWithQualityHeaderValue("*/*"));

            if (authTokenContainer != null)
            {
                // Bearer tokens go in the Authorization header and API keys in a Crm-ApiKey
                // header; any mode other than these two throws ArgumentOutOfRangeException.
                switch (authTokenContainer.AuthTokenMode)
                {
                    case AuthTokenMode.Bearer:
                        if (!string.IsNullOrWhiteSpace(authTokenContainer.AuthToken))
                            headers.Authorization = new AuthenticationHeaderValue("Bearer", authTokenContainer.AuthToken);
                        break;
                    case AuthTokenMode.ApiKey:
                        if (!string.IsNullOrWhiteSpace(authTokenContainer.AuthToken))
                            headers.Add("Crm-ApiKey", authTokenContainer.AuthToken);
                        break;
                    default:
                        throw new ArgumentOutOfRangeException();
                }
            }

            if (!string.IsNullOrWhiteSpace(applicationName))
                headers.Add("Crm-ApplicationName", applicationName);

            if (options != null)
            {
                if (!string.IsNullOrWhiteSpace(options.CommercialZoneStyle))
                    headers.Add("Crm-CommercialZoneStyle", options.CommercialZoneStyle);
                if (!string.IsNullOrWhiteSpace(options.SalesPersonsStyle))
                    headers.Add("Crm-SalesPersonsStyle", options.SalesPersonsStyle);
                if (!string.IsNullOrWhiteSpace(options.OwnerIdStyle))
                    headers.Add("Crm-OwnerIdStyle", options.OwnerIdStyle);
                if (!string.IsNullOrWhiteSpace(options.EmailStyle))
                    headers.Add("Crm-EmailStyle", options.EmailStyle);
                if (!string.IsNullOrWhiteSpace(options.PhoneStyle))
                    headers.Add("Crm-PhoneStyle", options.PhoneStyle);
                if (!string.IsNullOrWhiteSpace(options.PrivacySettingsStyle))
                    headers.Add("Crm-PrivacySettingsStyle", options.PrivacySettingsStyle);

                // Extra headers are added after the fixed ones, each name and value as given.
                foreach (KeyValuePair<string, string> extraHeader in options.ExtraRequestHeaders)
                {
                    headers.Add(extraHeader.Key, extraHeader.Value);
                }
            }
        }
    }
}
