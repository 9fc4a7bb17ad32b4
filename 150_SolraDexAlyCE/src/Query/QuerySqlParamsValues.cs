/*
 * Maps parameter ids to values. Add rejects null, empty or whitespace ids with
 * ArgumentNullException and overwrites an existing id, so the last value wins. The indexer throws
 * KeyNotFoundException for an unknown id, and the public GetEnumerator lets foreach walk the
 * pairs.
 */
using System;
using System.Collections.Generic;
using System.Collections;

namespace SolraDex.AlyCE.Query
{
    public class QuerySqlParamsValues
    {
        private readonly IDictionary<string, object> _parameters;

        public QuerySqlParamsValues()
        {
            _parameters = new Dictionary<string, object>();
        }

        public object this[string id]
        {
            get { return _parameters[id]; }
        }

        public int Count
        {
            get { return _parameters.Count; }
        }

        public IEnumerator<KeyValuePair<string, object>> GetEnumerator()
        {
            return _parameters.GetEnumerator();
        }

        public void Add(string parameterId, object value)
        {
            if (string.IsNullOrWhiteSpace(parameterId))
                throw new ArgumentNullException("parameterId");

            _parameters[parameterId] = value;
        }
    }
}
