/*
 * Value converter that passes a VerticalAlignment through unchanged in both directions and turns
 * anything else into Stretch. Convert and ConvertBack hold the same code, so a round trip returns
 * the source value whenever it is one of Top, Center, Bottom or Stretch. targetType, parameter and
 * culture are ignored.
 */
using System;
using System.Windows.Data;
using System.Windows;

namespace SolraDex.AlyCE.Presentation.WPF.Controls.Converters
{
    public class VerticalAlignmentConverter : IValueConverter
    {
        public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            // Stretch is kept when value is null, is of another type such as the string "Top", or
            // is a number cast to VerticalAlignment outside the four named members.
            VerticalAlignment resultAlignment = VerticalAlignment.Stretch;
            if (value != null && value is VerticalAlignment)
            {
                switch ((VerticalAlignment)value)
                {
                    case VerticalAlignment.Bottom:
                        resultAlignment = VerticalAlignment.Bottom;
                        break;
                    case VerticalAlignment.Top:
                        resultAlignment = VerticalAlignment.Top;
                        break;
                    case VerticalAlignment.Center:
                        resultAlignment = VerticalAlignment.Center;
                        break;
                    case VerticalAlignment.Stretch:
                        resultAlignment = VerticalAlignment.Stretch;
                        break;
                }
            }
            return resultAlignment;
        }

        public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            // Mirrors Convert, so a Bottom set on the target returns as Bottom, and any value of
            // another type returns as Stretch instead of throwing.
            VerticalAlignment resultAlignment = VerticalAlignment.Stretch;
            if (value != null && value is VerticalAlignment)
            {
                switch ((VerticalAlignment)value)
                {
                    case VerticalAlignment.Bottom:
                        resultAlignment = VerticalAlignment.Bottom;
                        break;
                    case VerticalAlignment.Top:
                        resultAlignment = VerticalAlignment.Top;
                        break;
                    case VerticalAlignment.Center:
                        resultAlignment = VerticalAlignment.Center;
                        break;
                    case VerticalAlignment.Stretch:
                        resultAlignment = VerticalAlignment.Stretch;
                        break;
                }
            }
            return resultAlignment;
        }
    }
}
