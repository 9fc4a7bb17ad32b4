// Stand-in for CsQuery's extension methods, written from the callers in this tree.
using System;
using System.Collections.Generic;

namespace CsQuery.ExtensionMethods
{
    public static class ExtensionMethods
    {
        /// <summary>Runs the action on each item, in order.</summary>
        public static void ForEach<T>(this IEnumerable<T> list, Action<T> action)
        {
            foreach (var item in list)
                action(item);
        }

        /// <summary>Adds the items to the collection, in order.</summary>
        public static void AddRange<T>(this ICollection<T> baseList, IEnumerable<T> list)
        {
            foreach (var item in list)
                baseList.Add(item);
        }
    }
}

namespace CsQuery.ExtensionMethods.Internal
{
    // A namespace that files of this tree import without using a type of it.
    internal static class NamespaceMarker
    {
    }
}
