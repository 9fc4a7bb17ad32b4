/*
 * Validates a typed variant code by running it through a converter obtained from the injected
 * factory. Blank input is valid; otherwise the value must yield a key, the key must decode to an
 * entity, and that entity must pass validation of its OpzioneMg5e property, each failure returning
 * its own message. Outcomes are logged through BaseMarkAsDirtyValidationRule.Logger at the level
 * each case uses.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Windows.Controls;
using SolraDex.AlyCE.UI.Common.Binders.Converters;
using SolraDex.AlyCE.UI.Common.Binders.Rules;

namespace SolraDex.AlyCE.UI.Components
{
    internal class VarianteValidationRule : BaseEntityValueValidationRule
    {

        /// <summary>
        /// Invoked on each CreateConverter call, so every validation works with a fresh converter.
        /// </summary>
        private readonly Func<IEntityValueConverter> _factory;

        public VarianteValidationRule(Func<IEntityValueConverter> factory)
        {
            if (factory == null)
                throw new ArgumentNullException("factory");

            _factory = factory;
        }

        protected override IEntityValueConverter CreateConverter()
        {
            return _factory.Invoke();
        }

        public override ValidationResult Validate(object value, CultureInfo culture)
        {
            // The value is cast to string, so a non-string value throws InvalidCastException;
            // null, empty and whitespace-only input all pass as valid.
            if (string.IsNullOrWhiteSpace((string)value))
            {
                if (BaseMarkAsDirtyValidationRule.Logger.IsDebugEnabled())
                    BaseMarkAsDirtyValidationRule.Logger.Debug("value null => VALID");
                return ValidationResult.ValidResult;
            }

            var converter = CreateConverter();
            var key = converter.CreateKey(value, culture);
            if (key == null)
            {
                if (BaseMarkAsDirtyValidationRule.Logger.IsInfoEnabled())
                    BaseMarkAsDirtyValidationRule.Logger.Info("key not valid => NOT VALID");
                var message = string.Format("Digitare un valore valido", value);
                return new ValidationResult(false, message);
            }

            // A null decode result is reported as a nonexistent value, quoting the typed text in
            // the message.
            var entity = converter.Decode(key);
            if (entity == null)
            {
                if (BaseMarkAsDirtyValidationRule.Logger.IsInfoEnabled())
                    BaseMarkAsDirtyValidationRule.Logger.Info("key not found => NOT VALID");
                var message = string.Format("Valore '{0}' non esistente", value);
                return new ValidationResult(false, message);
            }

            var validationResults = new List<System.ComponentModel.DataAnnotations.ValidationResult>();
            if (!entity.ValidateProperty("OpzioneMg5e", validationResults))
            {
                if (BaseMarkAsDirtyValidationRule.Logger.IsInfoEnabled())
                    BaseMarkAsDirtyValidationRule.Logger.Info("Codice Variante NOT VALID");
                // Only the first collected error message is returned.
                return new ValidationResult(false, validationResults.FirstOrDefault().ErrorMessage);
            }

            if (BaseMarkAsDirtyValidationRule.Logger.IsDebugEnabled())
                BaseMarkAsDirtyValidationRule.Logger.Debug("key found => VALID");
            return ValidationResult.ValidResult;
        }
    }
}
