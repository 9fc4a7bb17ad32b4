/*
 * Pairs a thesaurus entry id with a dictionary that maps long keys to strings.
 */
using System;
using System.Collections.Generic;

namespace SolraDex.AlyCE.Shared.Messages
{
    public struct ThesaurusData
    {
        public Int64 IdVoceTS;
        public IDictionary<long, string> Data;
    }
}
