// Stand-in plumbing (not a product): an HttpListener on 127.0.0.1 answering SOAP posts, for the service stand-ins
// of the SOAP tests (Soap.Tests) and examples (002, 047, 054).
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Text;
using System.Threading;

namespace LocalServices
{
    /// <summary>
    /// An HttpListener on 127.0.0.1 that answers each POST with the reply the test builds from the request
    /// (used where Mono's ServiceHost can't serve the binding, e.g. MTOM, or for ASMX-style services).
    /// </summary>
    public sealed class SoapListener : IDisposable
    {
        public sealed class Reply
        {
            public int Status = 200;
            public string ContentType = "text/xml; charset=utf-8";
            public byte[] Body;
        }

        private readonly HttpListener _listener = new HttpListener();
        private readonly Func<string, string, Reply> _handler;
        public string Address { get; }
        public List<string> Requests { get; } = new List<string>();
        public List<string> Actions { get; } = new List<string>();
        public List<System.Collections.Specialized.NameValueCollection> Headers { get; } = new List<System.Collections.Specialized.NameValueCollection>();

        /// <param name="handler">(soapAction, requestBody) → reply.</param>
        public SoapListener(Func<string, string, Reply> handler, string path = "svc")
        {
            _handler = handler;
            Address = $"http://127.0.0.1:{SoapHost.FreePort()}/{path}/";
            _listener.Prefixes.Add(Address);
            _listener.Start();
            new Thread(Loop) { IsBackground = true }.Start();
        }

        private void Loop()
        {
            while (_listener.IsListening)
            {
                HttpListenerContext ctx;
                try { ctx = _listener.GetContext(); } catch { return; }
                string body;
                using (var r = new StreamReader(ctx.Request.InputStream, Encoding.UTF8)) body = r.ReadToEnd();
                var action = ctx.Request.Headers["SOAPAction"] ?? ctx.Request.ContentType;
                lock (Requests) { Requests.Add(body); Actions.Add(action); Headers.Add(ctx.Request.Headers); }
                Reply reply;
                try { reply = _handler(action, body); }
                catch (Exception ex) { reply = Fault(ex.Message); }
                ctx.Response.StatusCode = reply.Status;
                ctx.Response.ContentType = reply.ContentType;
                ctx.Response.OutputStream.Write(reply.Body, 0, reply.Body.Length);
                ctx.Response.Close();
            }
        }

        public string LastRequest { get { lock (Requests) return Requests.Count == 0 ? null : Requests[Requests.Count - 1]; } }

        /// <summary>A SOAP 1.1 envelope around the body XML (and optional header XML).</summary>
        public static Reply Envelope(string bodyXml, string headerXml = "")
        {
            var xml = "<?xml version=\"1.0\" encoding=\"utf-8\"?><s:Envelope xmlns:s=\"http://schemas.xmlsoap.org/soap/envelope/\" " +
                      "xmlns:xsi=\"http://www.w3.org/2001/XMLSchema-instance\" xmlns:xsd=\"http://www.w3.org/2001/XMLSchema\">" +
                      (headerXml == "" ? "" : "<s:Header>" + headerXml + "</s:Header>") + "<s:Body>" + bodyXml + "</s:Body></s:Envelope>";
            return new Reply { Body = Encoding.UTF8.GetBytes(xml) };
        }

        /// <summary>A SOAP 1.1 fault (HTTP 500) carrying the given fault string.</summary>
        public static Reply Fault(string message)
        {
            var r = Envelope("<s:Fault><faultcode>s:Client</faultcode><faultstring>" + SecurityElementEscape(message) + "</faultstring></s:Fault>");
            r.Status = 500;
            return r;
        }

        /// <summary>An MTOM (multipart/related) SOAP 1.1 answer whose body refers to one binary part by "cid:part1".</summary>
        public static Reply Mtom(string bodyXml, string headerXml, byte[] part)
        {
            const string b = "uuid:mtom-boundary";
            var xml = "<s:Envelope xmlns:s=\"http://schemas.xmlsoap.org/soap/envelope/\">" +
                      (headerXml == "" ? "" : "<s:Header>" + headerXml + "</s:Header>") + "<s:Body>" + bodyXml + "</s:Body></s:Envelope>";
            var ms = new MemoryStream();
            void W(string s) { var x = Encoding.UTF8.GetBytes(s); ms.Write(x, 0, x.Length); }
            W("--" + b + "\r\nContent-ID: <root>\r\nContent-Transfer-Encoding: 8bit\r\nContent-Type: application/xop+xml;charset=utf-8;type=\"text/xml\"\r\n\r\n" + xml + "\r\n");
            W("--" + b + "\r\nContent-ID: <part1>\r\nContent-Transfer-Encoding: binary\r\nContent-Type: application/octet-stream\r\n\r\n");
            ms.Write(part, 0, part.Length);
            W("\r\n--" + b + "--\r\n");
            return new Reply
            {
                ContentType = "multipart/related; type=\"application/xop+xml\"; start=\"<root>\"; boundary=\"" + b + "\"; start-info=\"text/xml\"",
                Body = ms.ToArray()
            };
        }

        /// <summary>The XOP element pointing at the binary part of <see cref="Mtom"/>.</summary>
        public const string XopInclude = "<xop:Include href=\"cid:part1\" xmlns:xop=\"http://www.w3.org/2004/08/xop/include\"/>";

        private static string SecurityElementEscape(string s) => System.Security.SecurityElement.Escape(s);

        public void Dispose()
        {
            try { _listener.Stop(); _listener.Close(); } catch { }
        }
    }
}
