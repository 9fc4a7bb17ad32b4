/*
 * Base for configs that bind a dependency property to a source path with a binding mode.
 * Subclasses add a converter and validation rules by overriding the two factory methods. By
 * default those methods give no converter and no rules.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared.Diagnostics;

namespace SolraDex.AlyCE.UI.Common.Binders.Configs {
    public abstract class BasePropertyBindingConfig : BaseBindingConfig {
        protected static readonly ILogManager      Logger          = FrameworkServices.Logger;
        /// <summary>
        /// Every config without rules returns this one shared empty array, so no call allocates a
        /// new one.
        /// </summary>
        protected static readonly ValidationRule[] NoValidationRules = new ValidationRule[0];
        private readonly string _bindingPath;
        private readonly BindingMode _bindingMode;

        protected BasePropertyBindingConfig(DependencyProperty property, string bindingPath)
            : this(property, bindingPath, BindingMode.TwoWay) {
        }
        protected BasePropertyBindingConfig(DependencyProperty property, string bindingPath, BindingMode bindingMode)
            : base(property) {
            // An empty path is rejected just like null. When no mode is given, the shorter
            // constructor supplies two-way.
            if (string.IsNullOrEmpty(bindingPath)) {
                throw new ArgumentNullException("bindingPath");
            }
            _bindingPath = bindingPath;
            _bindingMode = bindingMode;
        }

        public string BindingPath {
            get { return _bindingPath; }
        }

        public BindingMode BindingMode {
            get { return _bindingMode; }
        }

        public virtual IValueConverter CreateConverter() {
            return null;
        }
        public virtual IEnumerable<ValidationRule> CreateValidationRules() {
            return NoValidationRules;
        }
    }
}
