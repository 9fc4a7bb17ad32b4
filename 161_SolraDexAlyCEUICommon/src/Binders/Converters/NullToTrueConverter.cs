/*
 * One-way converter: null gives true and any non-null value gives false. ConvertBack throws
 * NotSupportedException.
 */
using System;
using System.Globalization;

namespace SolraDex.AlyCE.UI.Common.Binders.Converters
{
    public class NullToTrueConverter : BaseConverter
    {
        public override object Convert(object value, Type targetType, object parameter, CultureInfo culture)
        {
            return value == null;
        }

        public override object ConvertBack(object value, Type targetType, object parameter, CultureInfo culture)
        {
            throw new NotSupportedException();
        }
    }
}
