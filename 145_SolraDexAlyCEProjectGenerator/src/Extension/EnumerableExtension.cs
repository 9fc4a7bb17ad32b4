using System;
using System.Collections.Generic;

namespace SolraDex.AlyCE.ProjectGenerator.Extension
{
    /// <summary>
    /// Collection helpers of the generators and templates.
    /// </summary>
    public static class EnumerableExtension
    {
        /// <summary>
        /// Runs the action on each item and the separator between two items (not after the last).
        /// </summary>
        public static void EachFast<T>(this IEnumerable<T> items, Action<T> action, Action separator)
        {
            var first = true;
            foreach (var item in items)
            {
                if (!first && separator != null)
                    separator();
                action(item);
                first = false;
            }
        }

        public static void Each<T>(this IEnumerable<T> items, Action<T> action)
        {
            foreach (var item in items)
                action(item);
        }

        public static void AddRange<T>(this ICollection<T> collection, IEnumerable<T> items)
        {
            if (items == null)
                return;
            foreach (var item in items)
                collection.Add(item);
        }
    }
}
