/*
 * Binding configuration for TMSEnhQuery.SortOrdersProperty on the given path. Without an explicit
 * mode it binds TwoWay, so sort-order changes flow back to the source.
 */
namespace SolraDex.AlyCE.UI.Components
{
    using System.Windows.Data;
    using SolraDex.AlyCE.UI.Common.Binders.Configs;

    public class SortOrdersPropertyBindingConfig : BasePropertyBindingConfig
    {
        public SortOrdersPropertyBindingConfig(string bindingPath)
            : this(bindingPath, BindingMode.TwoWay)
        {
        }

        public SortOrdersPropertyBindingConfig(string bindingPath, BindingMode bindingMode)
            : base(TMSEnhQuery.SortOrdersProperty, bindingPath, bindingMode)
        {
        }
    }
}
