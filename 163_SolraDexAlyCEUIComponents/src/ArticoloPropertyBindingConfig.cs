using System.Collections.Generic;
using System.Windows.Controls;
using System.Windows.Data;
using SolraDex.AlyCE.UI.Common.Binders.Configs;
using SolraDex.AlyCE.UI.Common.Binders.Converters;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;

namespace SolraDex.AlyCE.UI.Components
{
    public class ArticoloPropertyBindingConfig : EntityValuePropertyBindingConfig
    {
        // IGNORE ALIGNMENT (tabular alignment would helps only during development!)
        private ArticoloPropertyBindingConfig(string bindingPath, BindingMode bindingMode) : 
                                                                base(bindingPath, bindingMode)
        {
            EntityRootName = "ArticoloMG";
            PropertyName = "CodiceArticoloMG";
        }

        /// <summary>
        /// Builds an article binding from a generic entity binding, keeping its path, mode and
        /// copied settings.
        /// </summary>
        public ArticoloPropertyBindingConfig(EntityValuePropertyBindingConfig entityBinding) :
            this(entityBinding.BindingPath, entityBinding.BindingMode)
        {
            CopyFrom(entityBinding);
        }

        public override IValueConverter CreateConverter()
        {
            // FilterInfo must implement IArticoloProvider or this cast throws.
            return new ArticoloConverter((IArticoloProvider)FilterInfo, 
                                         "ArticoloMG", "CodiceArticoloMG");
        }

        public override IEnumerable<ValidationRule> CreateValidationRules()
        {
            return new ValidationRule[]
			{
                new ArticoloValidationRule(() => CreateConverter() as IEntityValueConverter),
			};
        }
    }
}
