/*
 * Peeks a stack without throwing when it is empty, returning default(T) instead, which is null for
 * reference types.
 */
namespace SolraDex.AlyCE.Dal.DeserializationLevel
{
    using System.Collections.Generic;

    public static class StackExtension
    {
        public static T PeekOrDefault<T>(this Stack<T> stack)
        {
            if (stack.Count > 0)
            {
                return stack.Peek();
            }

            return default(T);
        }
    }
}
