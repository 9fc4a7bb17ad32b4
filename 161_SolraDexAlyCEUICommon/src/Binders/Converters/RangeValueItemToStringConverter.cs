/*
 * Converts a RangeValueItem to its Description for display. Typed text converts back into a new
 * item whose Value holds that text; Description is left unset.
 */
using System;
using System.Globalization;
using SolraDex.AlyCE.Protocol;

namespace SolraDex.AlyCE.UI.Common.Binders.Converters
{
    public class RangeValueItemToStringConverter : BaseConverter
    {
        public override object Convert(object value, Type targetType, object parameter, CultureInfo culture)
        {
            if(value == null)
              return string.Empty;

            // Any non-null value must be a RangeValueItem, or the cast throws.
            var rangeValue = (RangeValueItem)value;
            return rangeValue.Description;
        }

        public override object ConvertBack(object value, Type targetType, object parameter, CultureInfo culture)
        {
            string strValue;

            if (value == null)
                strValue = string.Empty;
            else
                strValue = (string)value;

            // Null input gives an item with an empty Value rather than null.
            return new RangeValueItem {Value = strValue};
        }
    }
}
