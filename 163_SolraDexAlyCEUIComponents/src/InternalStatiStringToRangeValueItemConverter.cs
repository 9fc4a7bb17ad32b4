/*
 * Turns a RangeValueItem into its Description for display, and works only from source to target.
 */
using System;

using System.Globalization;
using SolraDex.AlyCE.Protocol;
using SolraDex.AlyCE.UI.Common.Binders.Converters;

namespace SolraDex.AlyCE.UI.Components
{
    internal class InternalStatiStringToRangeValueItemConverter : BaseConverter
    {
        public override object Convert(object value, Type targetType, object parameter, CultureInfo culture)
        {
            if (value == null)
            {
                return null;
            }

            // Any non-null value that is not a RangeValueItem makes this cast throw
            // InvalidCastException.
            return ((RangeValueItem)value).Description;
        }

        /// <summary>
        /// Writing back from the control is not supported, and any such attempt raises
        /// InvalidOperationException.
        /// </summary>
        public override object ConvertBack(object value, Type targetType, object parameter, CultureInfo culture)
        {
            throw new InvalidOperationException("ConvertBack should never happen!");
        }
    }
}
