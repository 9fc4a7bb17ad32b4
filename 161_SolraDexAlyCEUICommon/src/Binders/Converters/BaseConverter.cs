/*
 * Abstract root for the value converters in this folder. It leaves both conversion directions to
 * subclasses and gives every subclass one shared logger, read from the framework services when the
 * type is initialized.
 */
using System.Windows.Data;
using FrameworkServices = SolraDex.AlyCE.Services.FrameworkServices;
using Log = SolraDex.AlyCE.Shared.Diagnostics.ILogManager;

namespace SolraDex.AlyCE.UI.Common.Binders.Converters
{
    public abstract class BaseConverter : IValueConverter
    {
        protected static readonly Log Logger = FrameworkServices.Logger;

        public abstract object Convert(object value, System.Type targetType, object parameter, System.Globalization.CultureInfo culture);

        public abstract object ConvertBack(object value, System.Type targetType, object parameter,
            System.Globalization.CultureInfo culture);
    }
}
