/*
 * Validates a bound input by turning it into a key with a converter from the injected factory,
 * decoding that key to an entity, and then checking the entity's "CodiceArticoloMG" property. A
 * null value or the exact empty string is accepted at once. The input is rejected when no key can
 * be built, when no entity is found for the key, or when the property check fails, and each case
 * gives its own message. The rule calls CreateConverter on every Validate, so each validation uses
 * whatever converter the factory returns at that moment.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;
using System.Globalization;
using System.Linq;
using SolraDex.AlyCE.Common.Extensions;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.UI.Common.Binders.Converters;
using SolraDex.AlyCE.UI.Common.Binders.Rules;

namespace SolraDex.AlyCE.UI.Components {
    class ArticoloValidationRule : BaseEntityValueValidationRule {

        /// <summary>
        /// Invoked on every CreateConverter call, so the factory decides whether converters are
        /// shared or created anew.
        /// </summary>
        private readonly Func<IEntityValueConverter> _factory;

        public ArticoloValidationRule(Func<IEntityValueConverter> factory) {
            if (factory == null) {
                throw new ArgumentNullException("factory");
            }
            _factory = factory;
        }

        protected override IEntityValueConverter CreateConverter() {
            return _factory();
        }

        public override System.Windows.Controls.ValidationResult Validate(object value, CultureInfo culture) {
            if (value == null) {
                if (Logger.IsDebugEnabled()) {
                    Logger.Debug("value null => VALID");
                }
                return System.Windows.Controls.ValidationResult.ValidResult;
            }

            // Only the exact empty string is accepted here, so whitespace still goes on to key
            // conversion.
            if (object.Equals(String.Empty, value)) {
                if (Logger.IsDebugEnabled()) {
                    Logger.Debug("value empty => VALID");
                }
                return System.Windows.Controls.ValidationResult.ValidResult;
            }

            var converter = CreateConverter();
            // A null key means the converter could not interpret the input at all, as opposed to a
            // well-formed key with no matching entity.
            BaseKey key = converter.CreateKey(value, culture);
            if (key == null) {
                if (Logger.IsInfoEnabled()) {
                    Logger.Info("key not valid => NOT VALID");
                }

                var errorMessage = String.Format("Digitare un valore valido", value);
                return new System.Windows.Controls.ValidationResult(false, errorMessage);
            }

            // A null entity means the key was well formed but no entity exists for it, so the
            // message quotes the typed value.
            BaseEntity entity = converter.Decode(key);
            if (entity == null) {
                if (Logger.IsInfoEnabled()) {
                    Logger.Info("key not found => NOT VALID");
                }

                var errorMessage = String.Format("Valore '{0}' non esistente", value);
                return new System.Windows.Controls.ValidationResult(false, errorMessage);
            }

            var details = new List<ValidationResult>();
            // Only this one property is validated, and details collects the DataAnnotations
            // results whose first message becomes the error text.
            bool valid = entity.ValidateProperty("CodiceArticoloMG", details);
            if (!valid) {
                if (Logger.IsInfoEnabled()) {
                    Logger.Info("Codice Articolo NOT VALID");
                }
                return new System.Windows.Controls.ValidationResult(false, details.FirstOrDefault().ErrorMessage);
            }

            if (Logger.IsDebugEnabled()) {
                Logger.Debug("key found => VALID");
            }
            return System.Windows.Controls.ValidationResult.ValidResult;
        }

    }
}
