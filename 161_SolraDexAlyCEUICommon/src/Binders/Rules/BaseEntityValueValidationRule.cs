/*
 * Validates typed text by turning it into a key and checking that an entity with that key exists.
 * Null and empty input pass through the base rule. Other input gets a fresh converter, which must
 * yield a key and then find an entity. Each failure returns a message containing the rejected
 * value.
 */
using System.Globalization;
using System.Windows.Controls;
using SolraDex.AlyCE.UI.Common.Binders.Converters;

namespace SolraDex.AlyCE.UI.Common.Binders.Rules
{
    public abstract class BaseEntityValueValidationRule : BaseEntityValidationRule
    {
        protected abstract IEntityValueConverter CreateConverter();

        public override ValidationResult Validate(object value, CultureInfo culture)
        {
            ValidationResult baseResult = base.Validate(value, culture);
            // Only the null or empty case from the base rule ends here; its placeholder invalid
            // result moves on to the lookup.
            if (baseResult == ValidationResult.ValidResult)
                return baseResult;

            // A new converter is made for each validation call, so nothing is cached between
            // calls.
            var converter = CreateConverter();

            // Conversion exceptions from CreateKey are not caught here and leave Validate.
            var key = converter.CreateKey(value, culture);
            if (key == null)
            {
                if (Logger.IsInfoEnabled())
                    Logger.Info("key not valid => NOT VALID");

                var msg = string.Format("Valore '{0}' non valido", value);
                return new ValidationResult(false, msg);
            }

            // Exists performs a full read through the business object.
            if (!converter.Exists(key))
            {
                if (Logger.IsInfoEnabled())
                    Logger.Info("key not found => NOT VALID");

                var msg = string.Format("Valore '{0}' non esistente", value);
                return new ValidationResult(false, msg);
            }

            if (Logger.IsDebugEnabled())
                Logger.Debug("key found => VALID");
            return ValidationResult.ValidResult;
        }
    }
}
