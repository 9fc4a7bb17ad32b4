/*
 * One-way converter: any non-null value gives true and null gives false. ConvertBack throws
 * NotSupportedException.
 */
using System;
using System.Globalization;

namespace SolraDex.AlyCE.UI.Common.Binders.Converters
{
    public class NullToFalseConverter : BaseConverter
    {
        public override object Convert(object value, Type targetType, object parameter, CultureInfo culture)
        {
            return value != null;
        }

        public override object ConvertBack(object value, Type targetType, object parameter, CultureInfo culture)
        {
            throw new NotSupportedException();
        }
    }
}
