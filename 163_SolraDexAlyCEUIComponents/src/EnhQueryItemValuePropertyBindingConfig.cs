/*
 * Binds a BaseValueControl's Value property to the given path and supplies an
 * EnhQueryItemToStringConverter for it. The one-argument constructor leaves the binding mode to
 * the base class.
 */
namespace SolraDex.AlyCE.UI.Components
{
    using System.Windows.Data;
    using SolraDex.AlyCE.UI.Common.Binders.Configs;
    using SolraDex.AlyCE.UI.Common.Components.Controls;

    internal class EnhQueryItemValuePropertyBindingConfig : BasePropertyBindingConfig
    {
        public EnhQueryItemValuePropertyBindingConfig(string bindingPath)
            : base(BaseValueControl.ValueProperty, bindingPath)
        {
        }

        public EnhQueryItemValuePropertyBindingConfig(string bindingPath, BindingMode bindingMode)
            : base(BaseValueControl.ValueProperty, bindingPath, bindingMode)
        {            
        }

        public override IValueConverter CreateConverter()
        {
            return new EnhQueryItemToStringConverter();
        }
    }
}
