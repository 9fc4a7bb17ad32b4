/*
 * Wraps a source value, as culture-formatted text, in a RangeValueItem's Value. ConvertBack
 * reverses this by converting that Value text back to the binding's target type.
 */
using System;
using System.Globalization;
using SolraDex.AlyCE.Protocol;

namespace SolraDex.AlyCE.UI.Common.Binders.Converters
{
    public class StringToRangeValueItemConverter : BaseConverter
    {
        public override object Convert(object value, Type targetType, object parameter, CultureInfo culture)
        {
            if (value == null)
                value = string.Empty;

            var srcType = value.GetType();
            // Enums become their underlying number, so a member whose value is 2 is stored as "2",
            // not as its name.
            if (srcType.IsEnum)
            {
                var underlyingType = Enum.GetUnderlyingType(srcType);
                value = System.Convert.ChangeType(value, underlyingType, culture);
            }

            var strValue = System.Convert.ToString(value, culture);

            return new RangeValueItem
                {
                    Value = strValue, 
                };
        }

        public override object ConvertBack(object value, Type targetType, object parameter, CultureInfo culture)
        {
            string strValue;

            if (value != null)
                strValue = ((RangeValueItem)value).Value;
            else
                strValue = string.Empty;

            // Enum.Parse accepts numeric strings as well as names, so the "2" stored above
            // converts back to the same member.
            if(targetType.IsEnum)
                return Enum.Parse(targetType, strValue);

            // For non-enum targets the text is converted with the binding culture, for example
            // "3.5" to a double.
            return System.Convert.ChangeType(strValue, targetType, culture);
        }
    }
}
