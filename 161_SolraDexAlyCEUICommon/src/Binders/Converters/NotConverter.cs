/*
 * Wraps another converter and negates its Boolean result in both directions. The inner converter
 * must return a boxed Boolean from whichever direction is used.
 */
using System;
using System.Globalization;
using System.Windows.Data;

namespace SolraDex.AlyCE.UI.Common.Binders.Converters
{
    public class NotConverter : BaseConverter
    {
        private readonly IValueConverter _converter;

        public NotConverter(IValueConverter converter)
        {
            if (converter == null)
                throw new ArgumentNullException("converter");

            _converter = converter;
        }

        public override object Convert(object value, Type targetType, object parameter, CultureInfo culture)
        {
            // The unboxing cast throws when the inner result is null or not a Boolean.
            return !(Boolean)_converter.Convert(value, targetType, parameter, culture);
        }

        public override object ConvertBack(object value, Type targetType, object parameter, CultureInfo culture)
        {
            return !(Boolean)_converter.ConvertBack(value, targetType, parameter, culture);
        }
    }
}
