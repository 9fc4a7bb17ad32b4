/*
 * Holds rows and fields that the caller assigns; nothing is computed or cached.
 */
using SolraDex.AlyCE.Export.Interface;
using SolraDex.AlyCE.Shared;
using System.Collections.Generic;

namespace SolraDex.AlyCE.Export.Content
{
    public class Standard : IContent
    {
        public IEnumerable<IGetPropertyValue> Data { get; set; }

        public IEnumerable<IField> Fields { get; set; }
    }
}
