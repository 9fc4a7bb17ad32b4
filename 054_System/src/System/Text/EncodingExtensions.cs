/*
 * Encodes a string with the given encoding. It returns an empty byte array instead of failing when
 * the string is null or the encoding throws.
 */
using System.Text;

namespace System.Text
{
    public static class EncodingExtensions
    {
        public static byte[] GetBytesSafe(this Encoding encoding, string str)
        {
            if (str == null)
                return new byte[] { };
            try
            {
                return encoding.GetBytes(str);
            }
            catch
            {
                return new byte[] { };
            }
        }
    }
}
