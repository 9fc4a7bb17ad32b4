/*
 * Converts between a bound value and the type described by NullableInfo, keeping state between
 * calls. ConvertBack records the runtime type of the value it receives, and the next Convert turns
 * its value back into that type, then clears the record. ConvertBack turns empty input into a new
 * instance of the conversion type and parses enums by name. It sends DateTime input through
 * DateConverter before calling System.Convert.ChangeType.
 */
using System;
using System.Globalization;
using SolraDex.AlyCE.UI.Common.Binders.Converters.Utility;
using SolraDex.AlyCE.UI.Common.Helpers;
using SolraDex.AlyCE.UI.Common.Models;

namespace SolraDex.AlyCE.UI.Common.Binders.Converters {
    public class ValueConverter : BaseConverter {
        private readonly NullableInfo _info;
        /// <summary>
        /// The type seen by the last ConvertBack. While it is null, Convert passes its value
        /// through unchanged.
        /// </summary>
        private Type                  _valueType;

        public ValueConverter(Type conversionType) {
            if (conversionType == null) {
                throw new ArgumentNullException("conversionType");
            }
            _info = conversionType.GetNullableInfo();
        }
        public override object Convert(object value, Type targetType, object parameter, CultureInfo culture) {
            // Bugfix per conversione di valori Date implicite
            if ((_info.ConversionType == typeof(DateTime)) && (value is DateTime)) {
                value     = ((DateTime)value).ToShortDateString();
                _valueType = null;
            }
            if (_valueType == null) {
                return value;
            }
            if (value == null) {
                // When a type was recorded, a null value becomes a new instance of that type.
                value = _valueType.CreateInstance();
            }
            else
            if (value.GetType() != _valueType) {
                value = System.Convert.ChangeType(value, _valueType, culture);
            }
            _valueType = null;
            return value;
        }
        public override object ConvertBack(object value, Type targetType, object parameter, CultureInfo cultureInfo) {
            if (value != null) {
                _valueType = value.GetType();
            }
            else {
                _valueType = null;
            }
            // Types that NullableInfo marks as not convertible come back unchanged, although their
            // runtime type has already been recorded above.
            if (!_info.IsConvertible) {
                if (Logger.IsWarnEnabled()) {
                    Logger.Warn("ValueConverter.ConvertBack: IsConvertible=='False' => value unchanged");
                }
                return value;
            }
            // Null and the empty string both become CreateInstance of the conversion type.
            if ((value == null) || Equals(string.Empty, value)) {
                return _info.ConversionType.CreateInstance();
            }
            if (cultureInfo == null) {
                if (Logger.IsDebugEnabled()) {
                    Logger.Debug("ValueConverter.ConvertBack: CultureInfo='{0}'", "NULL");
                }
            }
            else {
                if (Logger.IsTraceEnabled()) {
                    Logger.Trace("ValueConverter.ConvertBack: CultureInfo='{0}'", cultureInfo.DisplayName);
                }
            }
            if (_info.ConversionType.IsEnum) {
                // For enums, a value already of the target type passes through. Otherwise its text
                // goes to Enum.Parse, which throws ArgumentException for an unknown name.
                if (value.GetType() == targetType) {
                    return value;
                }
                var text = System.Convert.ToString(value, cultureInfo);
                return Enum.Parse(targetType, text);
            }
            if (_info.ConversionType == typeof(DateTime))
            { // Bugfix per conversione di valori Date implicite
                value = DateConverter.ConvertDateTime(value, cultureInfo);
            }
            return System.Convert.ChangeType(value, _info.ConversionType, cultureInfo);
        }
    }
}
