/*
 * Binds a value that is looked up as an entity search. Each CreateConverter call builds a new
 * GenericEntitySearchConverter from the filter info, the entity root and property names, the
 * comparer and the descending flag. The validation rule gets its converters through that same
 * factory.
 */
using System;
using System.Collections.Generic;
using System.Windows.Controls;
using System.Windows.Data;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.UI.Common.Binders.Converters;
using SolraDex.AlyCE.UI.Common.Binders.Rules;

namespace SolraDex.AlyCE.UI.Common.Binders.Configs {
    public class EntitySearchPropertyBindingConfig : BaseEntityPropertyBindingConfig {
        public SearchComparer SearchComparer { get; set; }

        // Serve a comunicare al GenericEntitySearchConverter se applicare la riga di ordinamento decrescente
        public bool Descending { get; set; }

        public EntitySearchPropertyBindingConfig(string bindingPath)
            : base(bindingPath) {
        }
        public EntitySearchPropertyBindingConfig(string bindingPath, BindingMode bindingMode)
            : base(bindingPath, bindingMode) {
        }

        public override IValueConverter CreateConverter() {
            var ret = new GenericEntitySearchConverter(FilterInfo, EntityRootName, PropertyName)
            {
                SearchComparer = SearchComparer,
                Descending     = Descending
            };
            // The external handler name is passed on only when it is non-empty, and the debug log
            // records it together with the binding path.
            if (!string.IsNullOrEmpty(ExternalBizHandlerName))
            {
                if (Logger.IsDebugEnabled())
                {
                    Logger.Debug("ExternalBizHandlerName '{0}' configured for EntitySearchPropertyBindingConfig '{1}'"
                        , ExternalBizHandlerName, BindingPath);
                }
                ret.ExternalBizHandlerName = ExternalBizHandlerName;
            }
            return ret;
        }
        public override IEnumerable<ValidationRule> CreateValidationRules() {
            // The rule receives a factory instead of a converter, so each converter it asks for
            // reflects the config's properties at the moment it asks.
            Func<IEntitySearchConverter> converterProvider = () => (IEntitySearchConverter)CreateConverter();
            return new[] { new EntitySearchValidationRule(converterProvider) };
        }
    }
}
