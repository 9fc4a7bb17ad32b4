// Written from the callers in this part (the original file is missing): the HTTP transport of
// the framework (form posts, proxy and user agent).
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Text;
using Ox.Framework.Sys.Network.HTTPTransport.Utils.Classes;

namespace Ox.Framework.Sys.Network.HTTPTransport.Utils
{
    public static class HTTPTransportUtils
    {
        private static HTTPProxyType proxyType = HTTPProxyType.None;
        private static IWebProxy userProxy;
        private static string userAgent;

        /// <summary>The encoding of the posted forms.</summary>
        public static Encoding DefautWriteEncoding
        {
            get { return Encoding.UTF8; }
        }

        public static HTTPProxyType ProxyType
        {
            get { return proxyType; }
            set { proxyType = value; }
        }

        /// <summary>The proxy used with HTTPProxyType.ProxyUser.</summary>
        public static void SetProxy(string username, string password, string address)
        {
            WebProxy proxy = new WebProxy(address, true);
            if (!string.IsNullOrEmpty(username))
                proxy.Credentials = new NetworkCredential(username, password);
            userProxy = proxy;
        }

        /// <summary>The user agent sent with each request (the request's own one is kept when given).</summary>
        public static void AddUserAgent(HttpWebRequest request, string agent)
        {
            if (request == null)
                userAgent = agent;
            else
                request.UserAgent = agent;
        }

        /// <summary>The URL ended by a slash.</summary>
        public static string CompleteUrl(string url)
        {
            if (string.IsNullOrEmpty(url) || url.EndsWith("/", StringComparison.Ordinal))
                return url;
            return url + "/";
        }

        /// <summary>Sets the proxy of the request as ProxyType says.</summary>
        public static void ApliedProxy(WebRequest request)
        {
            if (request == null)
                throw new PRISATROArgNullException("request");
            switch (proxyType)
            {
                case HTTPProxyType.None:
                    request.Proxy = null;
                    break;
                case HTTPProxyType.ProxyIE:
                    request.Proxy = WebRequest.GetSystemWebProxy();
                    break;
                case HTTPProxyType.ProxyUser:
                    request.Proxy = userProxy;
                    break;
            }
            HttpWebRequest http = request as HttpWebRequest;
            if (userAgent != null && http != null && http.UserAgent == null)
                http.UserAgent = userAgent;
        }

        /// <summary>The values URL-encoded as name=value pairs joined by '&amp;'.</summary>
        public static string EncodeValues(IEnumerable<KeyValuePair<string, string>> values, Encoding encoding)
        {
            StringBuilder builder = new StringBuilder();
            if (values != null)
            {
                foreach (KeyValuePair<string, string> pair in values)
                {
                    if (builder.Length > 0)
                        builder.Append('&');
                    builder.Append(System.Web.HttpUtility.UrlEncode(pair.Key, encoding));
                    builder.Append('=');
                    builder.Append(System.Web.HttpUtility.UrlEncode(pair.Value ?? string.Empty, encoding));
                }
            }
            return builder.ToString();
        }

        /// <summary>
        /// Posts the form values (application/x-www-form-urlencoded) to the URL with the query
        /// values added to it, and returns the text of the answer.
        /// </summary>
        public static string Transfert_FormPost(string url, IEnumerable<KeyValuePair<string, string>> queryValues, IEnumerable<KeyValuePair<string, string>> formValues, Encoding readEncoding, Encoding writeEncoding)
        {
            if (string.IsNullOrEmpty(url))
                throw new HTTPTransportUtilsException("url not defined");
            Encoding write = writeEncoding ?? DefautWriteEncoding;
            Encoding read = readEncoding ?? DefautWriteEncoding;
            string query = EncodeValues(queryValues, write);
            string target = query.Length == 0 ? url : url + (url.IndexOf('?') < 0 ? "?" : "&") + query;
            HttpWebRequest request = (HttpWebRequest)WebRequest.Create(target);
            request.Method = "POST";
            request.ContentType = "application/x-www-form-urlencoded; charset=" + write.WebName;
            ApliedProxy(request);
            byte[] body = write.GetBytes(EncodeValues(formValues, write));
            request.ContentLength = body.Length;
            using (Stream stream = request.GetRequestStream())
                stream.Write(body, 0, body.Length);
            using (HttpWebResponse response = (HttpWebResponse)request.GetResponse())
            using (Stream stream = response.GetResponseStream())
            using (StreamReader reader = new StreamReader(stream, read))
                return reader.ReadToEnd();
        }
    }
}
