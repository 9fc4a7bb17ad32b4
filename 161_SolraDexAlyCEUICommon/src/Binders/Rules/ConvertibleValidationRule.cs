/*
 * Checks that raw user input can be converted to a given type before the binding tries it. Types
 * that are not convertible always pass, and nullable ones accept null or empty input. DateTime
 * input is tried first with the application date converter and falls back to Convert.ChangeType
 * when that fails. Any conversion exception becomes an invalid result that contains its message
 * and the value.
 */
using System;
using System.Globalization;
using System.Windows.Controls;
using SolraDex.AlyCE.UI.Common.Binders.Converters.Utility;
using SolraDex.AlyCE.UI.Common.Helpers;
using SolraDex.AlyCE.UI.Common.Models;

namespace SolraDex.AlyCE.UI.Common.Binders.Rules
{
    public class ConvertibleValidationRule : BaseMarkAsDirtyValidationRule
    {
        private readonly NullableInfo _info;

        public ConvertibleValidationRule(Type conversionType)
        {
            if (conversionType == null) throw new ArgumentNullException("conversionType");

            // Runs on the raw text typed by the user, before any binding converter, so the check
            // sees exactly what was entered.
            ValidationStep = ValidationStep.RawProposedValue;
            // The nullable info decides three things: whether checking applies, whether empty
            // input is allowed, and which type to convert to.
            _info = ReflectionHelper.GetNullableInfo(conversionType);
        }

        public override ValidationResult Validate(object value, CultureInfo cultureInfo)
        {

            if (!_info.IsConvertible)
                return ValidationResult.ValidResult;

            if (_info.IsNullable && (value == null || Equals(string.Empty, value)))
                return ValidationResult.ValidResult;

            if (cultureInfo == null)
            {
                if (Logger.IsDebugEnabled())
                    Logger.Debug("ConvertibleValidationRule.Validate: CultureInfo='{0}'", "NULL");
            }
            else if (Logger.IsTraceEnabled())
                Logger.Trace("ConvertibleValidationRule.Validate: CultureInfo='{0}'", cultureInfo.DisplayName);

            // When the date converter rejects the value, the generic conversion below still gets a
            // chance.
            if (_info.ConversionType == typeof (DateTime))
            {
                if (ConvertibleDateTime(value, cultureInfo))
                    return ValidationResult.ValidResult;
            }

            try
            {
                // The converted result is discarded; only whether an exception is thrown matters.
                Convert.ChangeType(value, _info.ConversionType, cultureInfo);

                return ValidationResult.ValidResult;
            }
            catch (Exception ex)
            {
                var errorMessage = String.Format("{0} Value='{1}'", ex.Message, value);
                return new ValidationResult(false, errorMessage);
            }
        }

        private static Boolean ConvertibleDateTime(object value, CultureInfo cultureInfo)
        {
            try
            {
                DateConverter.ConvertDateTime(value, cultureInfo);
            }
            catch (Exception)
            {
                return false;
            }

            return true;
        }
    }
}
