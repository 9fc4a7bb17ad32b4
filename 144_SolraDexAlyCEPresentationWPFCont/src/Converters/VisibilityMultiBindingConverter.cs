/*
 * Multi-value converter that shows an element when at least one bound value is a true bool and
 * collapses it otherwise.
 */
using System;
using System.Linq;
using System.Windows.Data;
using System.Windows;

namespace SolraDex.AlyCE.Presentation.WPF.Controls.Converters
{
    public class VisibilityMultiBindingConverter : IMultiValueConverter
    {


        #region IMultiValueConverter Members

        public object Convert(object[] values, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            // Values that are not bool, including null and DependencyProperty.UnsetValue, are
            // dropped. For example, [false, "x", true] gives Visible, while ["x", null] or all
            // false gives Collapsed.
            var tmp = values.Where(v => v is bool);
            if (tmp == null || tmp.Count() < 1)
                return Visibility.Collapsed;
            bool result = tmp.Any(c => (bool)c);
            return result ? Visibility.Visible : Visibility.Collapsed;
        }

        public object[] ConvertBack(object value, Type[] targetTypes, object parameter, System.Globalization.CultureInfo culture)
        {
            throw new NotImplementedException();
        }

        #endregion
    }
}
