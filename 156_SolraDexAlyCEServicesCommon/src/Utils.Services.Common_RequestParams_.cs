/*
 * Bundles one request's URL variables, extra string parameters and a manager of type TManager into
 * a read-only holder; the constructor rejects null for each, so the three properties never return
 * null.
 */
using System;
using System.Collections.Generic;

namespace SolraDex.AlyCE.Services.Common
{
    public class RequestParams<TManager> where TManager : class, IManager
    {
        private readonly object _urlVariables;
        private readonly IDictionary<string, string> _additionalParams;
        private readonly TManager _manager;

        /// <summary>
        /// urlVariables is dynamic, so its null check is bound at run time; the value is stored and
        /// exposed as plain object.
        /// </summary>
        public RequestParams(dynamic urlVariables, IDictionary<string, string> additionalParams, TManager manager)
        {
            if (urlVariables == null) throw new ArgumentNullException("urlVariables");
            if (additionalParams == null) throw new ArgumentNullException("additionalParams");
            if (manager == null) throw new ArgumentNullException("manager");

            _urlVariables = urlVariables;
            _additionalParams = additionalParams;
            _manager = manager;
        }

        public object UrlVariables
        {
            get { return _urlVariables; }
        }

        public IDictionary<string, string> AdditionalParams
        {
            get { return _additionalParams; }
        }

        public TManager Manager
        {
            get { return _manager; }
        }
    }
}
