using System.Collections.Generic;
using SolraDex.AlyCE.Shared;

namespace SolraDex.AlyCE.Export.Interface
{
    /// <summary>
    /// Source for an export: the data rows and the column definitions that read them.
    /// </summary>
    public interface IContent
    {
        /// <summary>
        ///     Dati di quello che si andrà ad esportare
        /// </summary>
        IEnumerable<IGetPropertyValue> Data { get; }

        /// <summary>
        ///     Intestazioni delle colonne
        /// </summary>
        IEnumerable<IField> Fields { get; }
    }
}
