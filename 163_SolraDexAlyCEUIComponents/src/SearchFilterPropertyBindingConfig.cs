/*
 * Binding configuration for TMSEnhQuery.SearchFilterProperty on the given path. Without an
 * explicit mode it binds TwoWay, so filter changes flow back to the source.
 */
namespace SolraDex.AlyCE.UI.Components
{
    using System.Windows.Data;
    using SolraDex.AlyCE.UI.Common.Binders.Configs;

    public class SearchFilterPropertyBindingConfig : BasePropertyBindingConfig
    {
        public SearchFilterPropertyBindingConfig(string bindingPath)
            : this(bindingPath, BindingMode.TwoWay)
        {
        }

        public SearchFilterPropertyBindingConfig(string bindingPath, BindingMode bindingMode)
            : base(TMSEnhQuery.SearchFilterProperty, bindingPath, bindingMode)
        {
        }
    }
}
