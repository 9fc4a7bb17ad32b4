/*
 * One-way converter from a sort state to the name of the image resource shown for it. Each of the
 * three OrderTypes members maps to its own constant name. Any other value throws, and ConvertBack
 * is not supported.
 */
using System;
using System.Globalization;
using SolraDex.AlyCE.Query;

namespace SolraDex.AlyCE.UI.Common.Binders.Converters
{
    public class OrderTypesToImageConverter : BaseConverter
    {
        private const string OrderTypeAsc = "sort_ascendente";
        private const string OrderTypeDesc = "sort_discendente";
        private const string OrderTypeNone = "sort_nonattivo";

        public override object Convert(object value, Type targetType, object parameter, CultureInfo culture)
        {
            if (value == null) value = string.Empty;

            // The value must be a boxed OrderTypes; another type fails at this unboxing cast.
            var orderType = (OrderTypes) value;

            switch (orderType)
            {
                case OrderTypes.Ascending:
                    return OrderTypeAsc;

                case OrderTypes.Descending:
                    return OrderTypeDesc;

                case OrderTypes.None:
                    return OrderTypeNone;

                // Reached by any number cast to OrderTypes that is not one of the three members.
                default:
                    var msg = String.Format("unhandled order {0}", orderType);
                    throw new ArgumentOutOfRangeException("value", orderType, msg);
            }
        }

        public override object ConvertBack(object value, Type targetType, object parameter, CultureInfo culture)
        {
            throw new NotSupportedException("OrderTypesToImageConverter.ConvertBack");
        }
    }
}
