/*
 * Extension helpers that flatten nullable values for the converted operation models: dates become
 * yyyy-MM-dd text, or an empty string when absent, and missing numbers become zero.
 */
using System;

namespace PELTEVIK.ExtensionMethods
{
    public static class TypeCastingExtensions
    {
        
        public static string NullableDateTimeToString(this DateTime? value)
        {
            if (!value.HasValue) { return string.Empty; }
            else
            {
                return value.Value.ToString("yyyy-MM-dd");
            }
        }
        public static string DateTimeToString(this DateTime value)
        {
            return value.ToString("yyyy-MM-dd");
        }
        public static float NullableDecimalToFloat(this decimal? value)
        {
            return (float?) value ?? 0;
        }
        public static int NullableDecimalToInt(this decimal? value)
        {
            // Decimal to int drops the fraction toward zero, so 2.9 gives 2 and -2.9 gives -2, and
            // it throws OverflowException outside int range; null gives 0.
            return (int?)value ?? 0;
        }
        public static int NullableLongToInt(this long? value)
        {
            return (int?)value ?? 0;
        }
    }
}
