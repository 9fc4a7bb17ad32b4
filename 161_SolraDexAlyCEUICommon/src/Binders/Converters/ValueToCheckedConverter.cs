/*
 * Maps source values to a checkbox state. Bools pass through, and any other value is checked only
 * when System.Convert.ToInt32 gives 1, so null, which converts to 0, is unchecked. Going back,
 * bools pass through, the empty string becomes null, and other values are returned unchanged.
 */
using System;
using System.Globalization;

namespace SolraDex.AlyCE.UI.Common.Binders.Converters {
    public class ValueToCheckedConverter : BaseConverter {
        public override object Convert(object value, Type targetType, object parameter, CultureInfo culture) {
            if (value is bool) {
                // C'è già: non devo fare niente
                return (bool)value;
            }
            return System.Convert.ToInt32(value) == 1;
        }
        public override object ConvertBack(object value, Type targetType, object parameter, CultureInfo culture) {
            if (value is bool) {
                // C'è già: non devo fare niente
                return (bool)value;
            }
            if (Equals(string.Empty, value)) {
                return null;
            }
            return value;
        }
    }
}
