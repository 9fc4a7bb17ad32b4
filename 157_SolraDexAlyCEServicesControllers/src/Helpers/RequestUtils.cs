using System;
using Nancy;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.AlyCE.Services.Controllers.Helpers
{
    /// <summary>
    /// Utilities per le richieste.
    /// </summary>
    public static class RequestUtils
    {
        /// <summary>
        /// Prova a recuperare un valore da un <see cref="DynamicDictionary"/>
        /// </summary>
        /// <param name="dict">Dizionario</param>
        /// <param name="key">Chiave di accesso</param>
        /// <returns>Valore</returns>
        public static T TryGetDynamicValue<T>(this DynamicDictionary dict, string key)
        {
            if (dict == null) return default(T);
            if (string.IsNullOrEmpty(key)) return default(T);
            // Performs a case-insensitive linear scan and returns the first match. The value is
            // converted to T through dynamic conversion.
            foreach (string k in dict.Keys)
                if (string.Equals(k, key, StringComparison.OrdinalIgnoreCase))
                    return dict[k];
            return default(T);
        }
    }
}
