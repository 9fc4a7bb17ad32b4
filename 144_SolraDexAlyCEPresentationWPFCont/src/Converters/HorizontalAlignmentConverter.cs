/*
 * Value converter that passes a HorizontalAlignment through unchanged in both directions and turns
 * anything else into Stretch. Convert and ConvertBack hold the same code, so a round trip gives
 * back the source value whenever it is one of the four named alignments. targetType, parameter and
 * culture are ignored.
 */
using System;
using System.Windows.Data;
using System.Windows;

namespace SolraDex.AlyCE.Presentation.WPF.Controls.Converters
{
    public class HorizontalAlignmentConverter : IValueConverter
    {
        public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            // Stretch is the fallback: null, a value of another type such as the string "Left", or
            // a number cast to HorizontalAlignment outside the four named members all leave it in
            // place.
            HorizontalAlignment resultAlignment = HorizontalAlignment.Stretch;
            if (value != null && value is HorizontalAlignment)
            {
                switch ((HorizontalAlignment)value)
                {
                    case HorizontalAlignment.Left:
                        resultAlignment = HorizontalAlignment.Left;
                        break;
                    case HorizontalAlignment.Right:
                        resultAlignment = HorizontalAlignment.Right;
                        break;
                    case HorizontalAlignment.Center:
                        resultAlignment = HorizontalAlignment.Center;
                        break;
                    case HorizontalAlignment.Stretch:
                        resultAlignment = HorizontalAlignment.Stretch;
                        break;
                }
            }
            return resultAlignment;
        }

        public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            // Mirrors Convert, so a Center set on the target comes back as Center, and any
            // non-HorizontalAlignment value comes back as Stretch rather than failing.
            HorizontalAlignment resultAlignment = HorizontalAlignment.Stretch;
            if (value != null && value is HorizontalAlignment)
            {
                switch ((HorizontalAlignment)value)
                {
                    case HorizontalAlignment.Left:
                        resultAlignment = HorizontalAlignment.Left;
                        break;
                    case HorizontalAlignment.Right:
                        resultAlignment = HorizontalAlignment.Right;
                        break;
                    case HorizontalAlignment.Center:
                        resultAlignment = HorizontalAlignment.Center;
                        break;
                    case HorizontalAlignment.Stretch:
                        resultAlignment = HorizontalAlignment.Stretch;
                        break;
                }
            }
            return resultAlignment;
        }
    }
}
