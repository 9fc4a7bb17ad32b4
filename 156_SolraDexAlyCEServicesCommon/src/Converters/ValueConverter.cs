/*
 * Converts loosely typed input, such as text from a request, into the type of one reflected
 * property. CanConvert says whether that type is nullable or IConvertible, and Convert does the
 * conversion.
 */
using System;
using System.Reflection;

namespace SolraDex.AlyCE.Services.Common.Converters
{
    public class ValueConverter : IValueConverter
    {
        readonly PropertyInfo _propertyInfo;

        public ValueConverter(PropertyInfo propertyInfo)
        {
            if (propertyInfo == null)
                throw new ArgumentNullException("propertyInfo");

            _propertyInfo = propertyInfo;
        }

        public bool CanConvert()
        {
            Type conversionType = _propertyInfo.PropertyType;

            // True for Nullable<T> of any T, even when T is not IConvertible, and for IConvertible
            // types such as int, string or any enum.
            return ((conversionType.IsGenericType && conversionType.GetGenericTypeDefinition() == typeof(Nullable<>)) || typeof(IConvertible).IsAssignableFrom(conversionType));
        }

        public object Convert(object value)
        {
            Type propertyType = _propertyInfo.PropertyType;

            // Null and the empty string skip conversion and go to ReflectionHelper.CreateInstance
            // for the property type, so "" never reaches ChangeType.
            if (value == null || string.Empty.Equals(value))
            {
                return SolraDex.AlyCE.Common.Helpers.ReflectionHelper.CreateInstance(propertyType);
            }

            // Unwraps Nullable<T> to T, since ChangeType cannot target int? directly. For example,
            // "5" for an int? property becomes the int 5.
            Type conversionType = propertyType.IsGenericType && propertyType.GetGenericTypeDefinition() == typeof(Nullable<>)
                                  ? Nullable.GetUnderlyingType(propertyType) : propertyType;

            if (conversionType.IsEnum)
            {
                string strValue = System.Convert.ToString(value);
                // Enum.Parse accepts a member name or numeric text, so both "Red" and "1" parse. A
                // name that matches no member throws.
                return Enum.Parse(conversionType, strValue);
            }
            return System.Convert.ChangeType(value, conversionType);
        }
    }
}
