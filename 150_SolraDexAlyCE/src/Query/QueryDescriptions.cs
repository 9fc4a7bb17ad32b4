/*
 * Holds one description text per language key in a dictionary. The indexer returns null for an
 * unknown language, and on set it adds a new entry or replaces an existing one. A null key makes
 * the dictionary throw ArgumentNullException. The copy constructor builds a separate dictionary,
 * so later changes to either instance stay apart.
 */
using System.Collections.Generic;
using System.Linq;
using System.Runtime.Serialization;
using SolraDex.AlyCE.Shared;

namespace SolraDex.AlyCE.Query
{
    [DataContract]
    public class QueryDescriptions
    {
        private Dictionary<string, string> data;

        public QueryDescriptions()
        {
            data = new Dictionary<string, string>();
        }

        public QueryDescriptions(QueryDescriptions value)
        {
            data = new Dictionary<string, string>(value.data);
        }

        /// <summary>
        /// Returns whichever entry the dictionary enumerates first rather than a chosen language,
        /// and null when there are no entries.
        /// </summary>
        public string Default
        {
            get
            {
            	return data.Values.FirstOrDefault();
            }
        }

        public int Count
        {
            get
            {
                return data.Values.Count;
            }
        }

        public string this[string language]
        {
            get
            {
                if (data.ContainsKey(language))
                    return data[language];
                return null;
            }
            set
            {
                if (!data.ContainsKey(language))
                    data.Add(language, value);
                else
                    data[language] = value;
            }
        }



        public string[] Languages
        {
            get
            {
                return data.Keys.ToArray();
            }
        }
    }
}
