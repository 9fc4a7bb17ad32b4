/*
 * Validates every locally set, data-bound property of a dependency object. For each binding it
 * first runs the binding's own rules; a BaseComponent with dirty checking turned off skips this
 * step. It then asks an IDataErrorInfo for the property's error, taking it from the binding's
 * resolved source or else from the component's view model. Each failure is marked on the binding
 * expression so WPF shows it, and is also added to the returned list. The result is false as soon
 * as any error is found.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Threading;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;

namespace SolraDex.AlyCE.UI.Common.Binders.Rules
{
    internal static class Validator
    {
        internal static bool IsValid(DependencyObject obj, out IList<ValidationError> errors)
        {
            errors = new List<ValidationError>();

            bool valid = true;

            // Only properties with a local value are visited, so a binding appears here only when
            // it is set on the object itself.
            var valuesEnumerator = obj.GetLocalValueEnumerator();
            var baseComponent = obj as BaseComponent;

            while (valuesEnumerator.MoveNext())
            {
                var cur = valuesEnumerator.Current;

                var prop = cur.Property;
                if (!BindingOperations.IsDataBound(obj, prop))
                    continue;

                var be = BindingOperations.GetBinding(obj, prop);
                if (be == null)
                    continue;

                var expr = BindingOperations.GetBindingExpression(obj, prop);
                if (expr == null)
                    continue;

                // Objects that are not BaseComponent always have their rules run.
                if (baseComponent == null || baseComponent.IsDirtyCheckEnabled)
                {
                    if (be.ValidationRules.Any())
                    {
                        var val = obj.GetValue(prop);
                        // Uses the thread's UI culture for every rule, not a culture set on the
                        // binding.
                        var culture = Thread.CurrentThread.CurrentUICulture;

                        foreach (var rule in be.ValidationRules)
                        {
                            // Rules see the current property value, not the raw text, because this
                            // runs outside the binding's own validation pass.
                            var res = rule.Validate(val, culture);
                            if (res.IsValid)
                            {
                                var ignoreable = rule as ICanIgnoreSubsequentValidationRules;
                                // A passing rule may stop the remaining rules for this value, such
                                // as when it accepts empty input outright.
                                if (ignoreable != null && ignoreable.IgnoreSubsequentValidationRules(val))
                                {
                                    break;
                                }

                                continue;
                            }

                            // A failure does not stop the loop, so later rules still run and one
                            // property can collect several errors.
                            MarkInvalid(errors, rule, expr, res.ErrorContent, out valid);

                            var markAsDirtyRule = rule as IMarkAsDirtyValidationRule;
                            if (markAsDirtyRule != null)
                                markAsDirtyRule.MarkAsDirty(obj as ISupportsMarkAsDirty);
                        } // foreach (rule)
                    } // if rules
                } // if dirty check enabled

                // The IDataErrorInfo check runs even when rule checking was skipped, and even
                // after a rule failed.
                var supportsDataErrorInfo = expr.ResolvedSource as IDataErrorInfo;
                if (supportsDataErrorInfo == null && baseComponent != null)
                    supportsDataErrorInfo = baseComponent.TryGetViewModel();

                if (supportsDataErrorInfo != null)
                {
                    var propertyName = expr.ResolvedSourcePropertyName;

                    var supportsValidationPath = obj as ISupportsValidationPath;
                    // A non-empty validation path replaces the bound property name; for example, a
                    // control bound to "Text" can report errors under its own path instead.
                    if (supportsValidationPath != null && !String.IsNullOrEmpty(supportsValidationPath.ValidationPath))
                    {
                        propertyName = supportsValidationPath.ValidationPath;
                    }

                    var errorString = supportsDataErrorInfo[propertyName];
                    if (!string.IsNullOrEmpty(errorString))
                    {
                        // A fresh DataErrorValidationRule only serves as the owner rule of the
                        // error.
                        MarkInvalid(errors, new DataErrorValidationRule(), expr, errorString, out valid);
                    }
                }
            }
            return valid;
        }

        /// <summary>
        /// Always sets valid to false, so once any error is found the overall result stays false.
        /// </summary>
        private static void MarkInvalid(ICollection<ValidationError> errors, ValidationRule rule, BindingExpressionBase expr, object errorContent, out bool valid)
        {
            var error = new ValidationError(rule, expr, errorContent, null);

            Validation.MarkInvalid(expr, error);
            errors.Add(error);

            valid = false;
        }
    }
}
