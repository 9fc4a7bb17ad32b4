/*
 * Binding configuration for the variant value, fixed to entity root ArticoloMG and property
 * OpzioneMg5e. The public constructor takes path and mode from an existing entity binding and then
 * copies the rest of its settings, while the converter and the validation rule are both built from
 * FilterInfo, which the cast requires to implement IVarianteProvider.
 */
using System.Collections.Generic;
using System.Windows.Controls;
using System.Windows.Data;
using SolraDex.AlyCE.UI.Common.Binders.Configs;
using SolraDex.AlyCE.UI.Common.Binders.Converters;

namespace SolraDex.AlyCE.UI.Components
{
    public class VariantePropertyBindingConfig : EntityValuePropertyBindingConfig
    {
   
        private VariantePropertyBindingConfig(string bindingPath, System.Windows.Data.BindingMode bindingMode) : base(bindingPath, bindingMode)
        {
            EntityRootName = "ArticoloMG";
            PropertyName = "OpzioneMg5e";
        }

        public VariantePropertyBindingConfig(EntityValuePropertyBindingConfig entityBinding) : this(entityBinding.BindingPath, entityBinding.BindingMode)
        {
            CopyFrom(entityBinding);
        }

        public override IValueConverter CreateConverter()
        {
            return new VarianteConverter((IVarianteProvider)FilterInfo, "ArticoloMG", "OpzioneMg5e");
        }

        public override IEnumerable<ValidationRule> CreateValidationRules()
        {
            // The rule receives the cr method as a factory, so each validation builds a new
            // VarianteConverter.
            yield return new VarianteValidationRule(cr);
        }

        private IEntityValueConverter cr()
        {
            return (IEntityValueConverter)CreateConverter();
        }
    }
}
