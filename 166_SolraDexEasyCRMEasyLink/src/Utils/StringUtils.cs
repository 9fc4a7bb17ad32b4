/*
 * Joins array elements into a StringBuilder with a separator.
 */
using Newtonsoft.Json;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;

namespace SolraDex.EasyCRM.EasyLink.Utils
{
    public static class StringUtils
    {
        /// <summary>
        /// A null array returns an empty builder before the separator is checked. For example, 1,
        /// 2, 3 gives 1,2,3, or 1,2,3, when appendSeparatorOnLasElement is set. Null elements are
        /// dropped only with excludeNullValues; otherwise each null appends nothing but still gets
        /// its separator.
        /// </summary>
        public static StringBuilder ToCsv<T>(this T[] vals, string separator = ",", bool appendSeparatorOnLasElement = false, bool excludeNullValues = false)
        {
            StringBuilder sb = new StringBuilder();
            if (vals == null)
                return sb;
            if (separator == null)
                throw new ArgumentNullException("Cannot generate a CSV without a valid separator");

            List<T> v = new List<T>();
            if (excludeNullValues)
                v.AddRange(vals.Where(x => x != null));
            else
                v.AddRange(vals);

            for (int i = 0; i < v.Count; i++)
            {
                sb.Append(v[i]);
                if (i < v.Count - 1 | appendSeparatorOnLasElement)
                    sb.Append(separator);
            }
            return sb;
        }
    }
}
