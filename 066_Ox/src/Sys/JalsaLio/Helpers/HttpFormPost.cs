// Written from the callers in this part (the original file is missing): a form to post to a
// URL, with the handler asked whether a failed post is tried again.
using System;
using System.Collections.Generic;
using System.Text;

namespace Ox.Sys.JalsaLio.Helpers
{
    public sealed class HttpFormPost
    {
        private readonly string url;
        private readonly List<KeyValuePair<string, string>> formValues = new List<KeyValuePair<string, string>>();
        private readonly List<KeyValuePair<string, string>> queryValues = new List<KeyValuePair<string, string>>();

        public HttpFormPost(string url)
        {
            this.url = url;
        }

        /// <summary>Raised when a post fails; a handler sets args.Retry to post again.</summary>
        public event HttpFormPostErrorHandler OnError;

        public string Url { get { return url; } }

        public IList<KeyValuePair<string, string>> FormValues { get { return formValues; } }

        public IList<KeyValuePair<string, string>> QueryValues { get { return queryValues; } }

        public Encoding ReadEncoding { get; set; }

        public Encoding WriteEncoding { get; set; }

        public void NewFormValue(KeyValuePair<string, string> value)
        {
            formValues.Add(value);
        }

        public void NewFormValue(string name, string value)
        {
            formValues.Add(new KeyValuePair<string, string>(name, value));
        }

        public void NewQueryValue(KeyValuePair<string, string> value)
        {
            queryValues.Add(value);
        }

        /// <summary>Whether the failed post is to be tried again (as the OnError handlers decide).</summary>
        internal bool DoRetry(HttpFormPostErrorArgs args)
        {
            HttpFormPostErrorHandler handler = OnError;
            if (handler == null)
                return false;
            handler(this, args);
            return args.Retry;
        }
    }
}
