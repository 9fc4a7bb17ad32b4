/*
 * Extension method that cuts a string down to at most maxLength characters.
 */
namespace Solradex.Alyante.Stats.Sender
{
    public static class StringExt
    {
        public static string Truncate(this string value, int maxLength)
        {
            if (string.IsNullOrEmpty(value)) return value;
            // Example: "abcdef" with maxLength 3 gives "abc".
            return value.Length <= maxLength ? value : value.Substring(0, maxLength);
        }
    }
}
