/*
 * Adapts a Nancy test response body to IBodyWrapper, delegating both string and stream reads to
 * it. A null body is rejected at construction, so reads never hit null.
 */
using System;
using System.IO;
using Nancy.Testing;

namespace SolraDex.AlyCE.Services.Controllers.Testing
{
    public class NancyBodyWrapper : IBodyWrapper
    {
        private readonly BrowserResponseBodyWrapper _body;

        public NancyBodyWrapper(BrowserResponseBodyWrapper body)
        {
            if (body == null) throw new ArgumentNullException("body");

            _body = body;
        }

        public string AsString()
        {
            return _body.AsString();
        }

        public Stream AsStream()
        {
            return _body.AsStream();
        }
    }
}
