/*
 * Converter that reads a LayoutItem's height as a double, taking its set Height first, then its
 * rendered ActualHeight, and otherwise 1000.
 */
using System;
using System.Windows.Data;
using DevExpress.Xpf.LayoutControl;

namespace SolraDex.AlyCE.Presentation.WPF.Controls.Converters
{
    class NaNToMaxHeightConverter : IValueConverter
    {
        public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            LayoutItem layout = value as LayoutItem;
            double height = 1000;
            if (layout != null)
            {
                // Double.Equals treats NaN as equal to NaN, so an unset (NaN) Height fails this
                // test. For example, Height NaN with ActualHeight 240 gives 240, while both at
                // zero, or a value that is not a LayoutItem, gives 1000.
                if (!layout.Height.Equals(Double.NaN) && layout.Height > 0)
                {
                    height = layout.Height;
                }
                else if (!layout.ActualHeight.Equals(Double.NaN) && layout.ActualHeight > 0)
                {
                    height = layout.ActualHeight;
                }
            }
            return height;
        }

        public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            throw new NotImplementedException();
        }
    }
}
