/*
 * Keeps string-keyed values in insertion order in a list and adds a dictionary-like string
 * indexer, matching keys by case-sensitive ordinal equality.
 */
using System;
using System.Collections.Generic;

namespace SolraDex.AlyCE.Services.Common
{
    public class ExtensionInfo : List<KeyValuePair<string, object>>
    {
        public ExtensionInfo()
        {
        }

        public ExtensionInfo(int capacity)
            : base(capacity)
        {
        }

        public object this[string key]
        {
            get
            {
                if (key == null) throw new ArgumentNullException("key");

                // A missing key yields the default pair, so the getter returns null; with
                // duplicate keys added through Add, the first match wins.
                var match = Find(pair => string.Equals(pair.Key, key));
                return match.Value;
            }
            set
            {
                if (key == null) throw new ArgumentNullException("key");

                var newPair = new KeyValuePair<string, object>(key, value);
                // An existing key is overwritten in place, keeping its position; a new key is
                // appended.
                var index = FindIndex(pair => string.Equals(pair.Key, key));

                if (index < 0)
                {
                    Add(newPair);
                    return;
                }

                this[index] = newPair;
            }
        }
    }
}
