/*
 * Formats values for OData query strings.
 */
using System;
using Newtonsoft.Json;
using System.Linq;

namespace SolraDex.EasyCRM.EasyLink.Utils
{
    public static class ODataUtils
    {
        /// <summary>
        /// Sortable format with seconds precision and no fraction, followed by Z; the Kind of the
        /// value is not taken into account.
        /// </summary>
        public static string ToOData(this DateTime dt)
        {
            return dt.ToString("s") + "Z";
        }

        /// <summary>
        /// Drops blank names and returns null when none remain; for example, Id, a blank entry and
        /// Name give &amp;$select=Id,Name, or $select=Id,Name without the prefix.
        /// </summary>
        public static string ToODataSelect(this string[] fields, bool addAmpersandPrefix = true)
        {
            if (fields == null)
                return null;

            fields = fields.Where(f => !string.IsNullOrWhiteSpace(f)).ToArray();
            if (fields.Length == 0)
                return null;

            return $"{(addAmpersandPrefix ? "&" : "")}$select={fields.ToCsv(",", false, true)}";
        }
    }
}
