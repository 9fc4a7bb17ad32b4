// Stand-in for Microsoft.Web.Services3.WebServicesClientProtocol (WSE 3.0 is not served by any registry):
// a SoapHttpClientProtocol that, with RequireMtom set, reads MTOM (multipart/related, XOP) answers.
// The answer is decoded with the framework's MTOM reader, binary parts inline as base64, and handed to the
// ordinary SOAP reader as a plain text message. Requests are sent as plain SOAP text; WSE policies and
// filters are not provided.
using System.IO;
using System.Net;
using System.Text;
using System.Web.Services.Protocols;
using System.Xml;

namespace Microsoft.Web.Services3
{
    public class WebServicesClientProtocol : SoapHttpClientProtocol
    {
        /// <summary>Whether the service answers in MTOM.</summary>
        public bool RequireMtom { get; set; }

        protected override WebResponse GetWebResponse(WebRequest request)
        {
            return Decode(base.GetWebResponse(request));
        }

        protected override WebResponse GetWebResponse(WebRequest request, System.IAsyncResult result)
        {
            return Decode(base.GetWebResponse(request, result));
        }

        private WebResponse Decode(WebResponse response)
        {
            if (!RequireMtom || response.ContentType == null ||
                !response.ContentType.StartsWith("multipart/related", System.StringComparison.OrdinalIgnoreCase))
                return response;

            MemoryStream plain = new MemoryStream();
            using (Stream stream = response.GetResponseStream())
            using (XmlDictionaryReader reader = XmlDictionaryReader.CreateMtomReader(stream, new[] { Encoding.UTF8, Encoding.Unicode },
                       response.ContentType, XmlDictionaryReaderQuotas.Max))
            using (XmlWriter writer = XmlWriter.Create(plain, new XmlWriterSettings { Encoding = new UTF8Encoding(false) }))
            {
                writer.WriteNode(reader, true);
            }
            plain.Position = 0;
            string contentType = SoapVersion == SoapProtocolVersion.Soap12 ? "application/soap+xml; charset=utf-8" : "text/xml; charset=utf-8";
            return new DecodedResponse(response, plain, contentType);
        }

        /// <summary>The decoded answer: the original response's headers with the plain SOAP text as its body.</summary>
        private sealed class DecodedResponse : WebResponse
        {
            private readonly WebResponse _inner;
            private readonly MemoryStream _body;
            private readonly string _contentType;

            public DecodedResponse(WebResponse inner, MemoryStream body, string contentType)
            {
                _inner = inner;
                _body = body;
                _contentType = contentType;
            }

            public override string ContentType { get { return _contentType; } set { } }
            public override long ContentLength { get { return _body.Length; } set { } }
            public override WebHeaderCollection Headers { get { return _inner.Headers; } }
            public override System.Uri ResponseUri { get { return _inner.ResponseUri; } }
            public override Stream GetResponseStream() { return _body; }
            public override void Close() { _inner.Close(); }
        }
    }
}
