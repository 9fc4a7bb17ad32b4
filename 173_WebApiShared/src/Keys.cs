using System;
using System.Collections.Generic;
using System.Linq;

// ReSharper disable once CheckNamespace
namespace WebApi.Shared
{
    /// <summary>
    /// Request key names, plus dictionary lookups that ignore key case.
    /// </summary>
    public static class Keys
    {
        /// <summary>
        /// FINAL String Comparison
        /// </summary>
        public const StringComparison StrComp = StringComparison.OrdinalIgnoreCase;

        /// <summary>
        /// Uri Path Parameter
        /// </summary>
        public const string Ambiente = "ambiente";

        /// <summary>
        /// Uri Path Parameter
        /// </summary>
        public const string Verticale = "verticale";

        /// <summary>
        /// Uri Path Parameter
        /// </summary>
        public const string Utente = "utente";

        /// <summary>
        /// Uri Path Parameter
        /// </summary>
        public const string Azienda = "azienda";

        /// <summary>
        /// Uri Path Parameter
        /// </summary>
        public const string Id = "id";

        /// <summary>
        /// Header entry
        /// </summary>
        public const string Accept = "Accept";

        /// <summary>
        /// NONE normale o controllo metadati
        /// </summary>
        public const string Op = "_op";

        /// <summary>
        /// Query string: ?_op=search&pageNumber=1&pageSize=2
        /// </summary>
        public const string SearchOp = "search";

        /// <summary>
        /// Query string: ?_op=validate
        /// </summary>
        public const string ValidateOp = "validate";

        /// <summary>
        /// Query string: ?_op=validateproperties
        /// </summary>
        public const string ValidatePropertiesOp = "validateproperties";

        /// <summary>
        /// Query string: ?_op=metadata
        /// </summary>
        public const string Metadata = "metadata";

        /// <summary>
        /// Query string keys for paging, filtering and sorting; Search has the same value as
        /// SearchOp.
        /// </summary>
        public const string PageNumber = "pageNumber";
        public const string PageSize = "pageSize";
        public const string Filter = "filter";
        public const string Search = "search";
        public const string Sort = "sort";

        /// <summary>
        /// Query string: force=true per save forzato e per ignorare optimistic locking
        /// </summary>
        public const string Force = "force";

        /// <summary>
        /// Query string: _resourceId=Document_2018_10_324 per check optimistic locking
        /// </summary>
        public const string ResourceId = "_resourceId";

        /// <summary>
        /// Query string: reportName=PDCReportSummary per esportare report
        /// </summary>
        public const string ReportName = "reportName";

        /// <summary>
        /// Query string: exclusive=true per ritornare lista lock solo delle entità passate come key ex. strKey3=ProdLen_2018_1&strKey1=Product-0729&strKey2=Pallet-012318-06
        /// </summary>
        public const string Exclusive = "exclusive";

        /// <summary>
        /// Try get safe exists key
        /// </summary>
        /// <typeparam name="TValue">Type of value</typeparam>
        /// <param name="dict">Dizionario di tipo R</param>
        /// <param name="key">Chiave</param>
        /// <returns>Returns the element at the specified sequence or a default value if the sequence contains no elements</returns>
        public static KeyValuePair<string, TValue> TryPair<TValue>(this IDictionary<string, TValue> dict, string key)
        {
            if (dict == null)
            {
                throw new ArgumentNullException("dict");
            }

            if (string.IsNullOrEmpty(key))
            {
                throw new ArgumentNullException("key");
            }

            // Keys are matched ordinal and ignoring case. SingleOrDefault throws if two keys
            // differ only by case, for example "Id" and "ID". With no match, the default pair is
            // returned, whose Value is default(TValue).
            return dict.SingleOrDefault(pair => key.Equals(pair.Key, StringComparison.OrdinalIgnoreCase));
        }

        /// <summary>
        /// Try get safe exists key
        /// </summary>
        /// <param name="dict">Dizionario di tipo string</param>
        /// <param name="key">Chiave</param>
        /// <returns>Returns the element at the specified sequence or a default value if the sequence contains no elements</returns>
        public static string TryGet(this IDictionary<string, string> dict, string key)
        {
            if (dict == null)
            {
                throw new ArgumentNullException("dict");
            }

            if (string.IsNullOrEmpty(key))
            {
                throw new ArgumentNullException("key");
            }

            // Returns null when the key is absent.
            return dict.TryPair(key).Value;
        }

        /// <summary>
        /// Ritorna true se all'indirizzo specificato dalla chiave pare ci sia un valore booleano valido
        /// </summary>
        /// <param name="dict">Dizionario di tipo string</param>
        /// <param name="key">Chiave</param>
        /// <returns>Booleano valido</returns>
        public static bool TryGetBool(this IDictionary<string, string> dict, string key)
        {
            if (dict == null)
            {
                throw new ArgumentNullException("dict");
            }

            if (string.IsNullOrEmpty(key))
            {
                throw new ArgumentNullException("key");
            }

            var val = dict.TryGet(key);
            // Only "true" in any letter case gives true; a missing key or any other text gives
            // false.
            return bool.TrueString.Equals(val, StringComparison.OrdinalIgnoreCase);
        }

        /// <summary>
        /// Ritorna valore intero se all'indirizzo specificato dalla chiave pare ci sia un valore intero valido
        /// </summary>
        /// <param name="dict">Dizionario di tipo string</param>
        /// <param name="key">Chiave</param>
        /// <returns>Numero</returns>
        public static int TryGetInt(this IDictionary<string, string> dict, string key)
        {
            if (dict == null)
            {
                throw new ArgumentNullException("dict");
            }

            if (string.IsNullOrEmpty(key))
            {
                throw new ArgumentNullException("key");
            }

            int val;
            // A missing key or a value int.TryParse rejects gives 0, so 0 cannot be told apart
            // from an explicit "0".
            if (int.TryParse(dict.TryGet(key), out val))
            {
                return val;
            }

            return 0;
        }
    }
}
