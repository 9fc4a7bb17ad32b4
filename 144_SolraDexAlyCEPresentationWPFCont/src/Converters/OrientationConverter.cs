/*
 * Value converter that passes an Orientation through unchanged in both directions and yields
 * Vertical for anything else. Convert and ConvertBack share the same code and ignore targetType,
 * parameter and culture.
 */
using System;
using System.Windows.Controls;
using System.Windows.Data;

namespace SolraDex.AlyCE.Presentation.WPF.Controls.Converters
{
    public class OrientationConverter : IValueConverter
    {
        public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            // Vertical is the fallback for null, for values of other types and for numbers outside
            // the two named members; for example, a bound string "Horizontal" still gives
            // Vertical.
            Orientation resultOrientation = Orientation.Vertical;
            if (value != null && value is Orientation)
            {
                switch ((Orientation)value)
                {
                    case Orientation.Horizontal:
                        resultOrientation = Orientation.Horizontal;
                        break;
                    case Orientation.Vertical:
                        resultOrientation = Orientation.Vertical;
                        break;
                }
            }
            return resultOrientation;
        }

        public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            // Same mapping as Convert, so a Horizontal pushed back from the target reaches the
            // source as Horizontal.
            Orientation resultOrientation = Orientation.Vertical;
            if (value != null && value is Orientation)
            {
                switch ((Orientation)value)
                {
                    case Orientation.Horizontal:
                        resultOrientation = Orientation.Horizontal;
                        break;
                    case Orientation.Vertical:
                        resultOrientation = Orientation.Vertical;
                        break;
                }
            }
            return resultOrientation;
        }
    }
}
