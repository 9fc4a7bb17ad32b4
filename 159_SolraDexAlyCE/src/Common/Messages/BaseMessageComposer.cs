/*
 * Turns numeric message codes into descriptions in the thread's UI culture, and descriptions back
 * into codes, over lookups that subclasses supply. The single-code lookups funnel into
 * GetDescriptionsFromCodes, which takes every thesaurus item FindMessages returns for the codes
 * and folds duplicates into one description per code. Results fetched with an idVoceTS go into a
 * static cache shared by every instance until CacheInvalidate empties it.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Threading;
using System.Collections.Concurrent;
using SolraDex.AlyCE.Shared.Messages;

namespace SolraDex.AlyCE.Common.Messages
{
    public abstract class BaseMessageComposer : IMessageComposerWithoutCache
    {
        /// <summary>
        /// Shared by all composers and threads. The key is the culture name, idVoceTS and the
        /// requested codes, e.g. "it-IT_42_7,8". Only lookups that carry an idVoceTS are stored.
        /// </summary>
        private static readonly IDictionary<String, IDictionary<Int64, String>> Cache = new ConcurrentDictionary<String, IDictionary<Int64, String>>();

        protected abstract IList<ThesaurusItem> FindMessages(IEnumerable<Int64?> keys, CultureInfo ci);

        protected abstract Int64 FindCode(String description, CultureInfo ci);

        public abstract IEnumerable<Int64> GetCodesFromIdVoceTS(long idVoceTS);

        public string GetDescriptionForCode(long key)
        {
            // Casting to the interface reaches the explicitly implemented batch lookup.
            IMessageComposerWithoutCache cache = this;
            Int64?[] keysToFind = { key };
            string description;

            // A null idVoceTS skips the cache, and among duplicates a later item wins only if Pers
            // is set.
            if (cache.GetDescriptionsFromCodes(keysToFind, null).TryGetValue(key, out description))
            {
                return description;
            }

            return String.Format("Translation missing for: code '{0}', lang '{1}'", key, Thread.CurrentThread.CurrentUICulture);
        }

        String IMessageComposerWithoutCache.GetDescriptionFromCode(Int64 key)
        {
            return GetDescriptionForCode(key);
        }

        public Int64 GetCodeFromDescription(String description, CultureInfo ci)
        {
            return FindCode(description, ci);
        }

        IDictionary<Int64, String> IMessageComposerWithoutCache.GetDescriptionsFromCodes(IEnumerable<Int64?> keys, Int64? idVoceTS)
        {
            // The culture comes from the calling thread, so it also picks the cache entry.
            CultureInfo ci = Thread.CurrentThread.CurrentUICulture;

            if (idVoceTS != null)
            {
                String cacheKey = String.Format("{0}_{1}_{2}", ci.Name, idVoceTS.Value, keys == null ? "" : String.Join(",", keys));
                // A cached entry serves only a call that asks for the same keys.
                if (Cache.ContainsKey(cacheKey)) return Cache[cacheKey];
            }

            IList<ThesaurusItem> messages = FindMessages(keys, ci);
            IDictionary<Int64, String> result = new Dictionary<Int64, String>();

            foreach (ThesaurusItem message in messages)
            {
                Int64 key = message.Key;
                if (!result.Keys.Contains(key)) result.Add(key, message.Value);
                else
                {
                    // The first item for a code is kept; a later one replaces it if Pers is set or
                    // if its IdVoceTS, read as 0 when null, equals the call's. E.g. with idVoceTS
                    // 42, items for code 7 'A' (no IdVoceTS) then 'B' (IdVoceTS 42) yield 7 ->
                    // 'B'.
                    if (!message.Pers)
                    {
                        if (idVoceTS == null) continue;
                        if (idVoceTS.Value != message.IdVoceTS.GetValueOrDefault()) continue;
                    }

                    result.Remove(key);
                    result.Add(key, message.Value);
                }
            }

            if (idVoceTS != null)
            {
                // If another thread stored this key first, TryAdd keeps that entry and this call
                // still returns its own result.
                String cacheKey = String.Format("{0}_{1}_{2}", ci.Name, idVoceTS.Value, keys == null ? "" : String.Join(",", keys));
                ((ConcurrentDictionary<String, IDictionary<Int64, String>>)Cache).TryAdd(cacheKey, result);
            }

            return result;
        }

        public void CacheInvalidate()
        {
            Cache.Clear();
        }
    }
}
