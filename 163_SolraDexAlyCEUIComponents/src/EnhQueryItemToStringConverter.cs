/*
 * Shows an EnhQueryItem as its Description and turns text back into a new EnhQueryItem, using that
 * text as the item's id.
 */
using System;
using System.Globalization;
using SolraDex.AlyCE.UI.Common.Binders.Converters;

namespace SolraDex.AlyCE.UI.Components
{
    internal class EnhQueryItemToStringConverter : BaseConverter
    {
        public override object Convert(object value, Type targetType, object parameter, CultureInfo culture)
        {
            if (value == null)
            {
                return string.Empty;
            }

            // Any non-null value must be an EnhQueryItem, or the cast throws.
            EnhQueryItem item = (EnhQueryItem)value;
            return item.Description;
        }

        public override object ConvertBack(object value, Type targetType, object parameter, CultureInfo culture)
        {
            string id;
            // Null becomes an empty id, so ConvertBack always returns an item.
            if (value == null)
            {
                id = string.Empty;
            }
            else
            {
                id = (string)value;
            }

            return new EnhQueryItem(id);
        }
    }
}
