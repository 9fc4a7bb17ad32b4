/*
 * Binding config for a selected-item container's selected item, two-way by default and typed as
 * int for the rule-based base, in the same way as the menu active-item config.
 */
namespace SolraDex.AlyCE.UI.Common.Binders.Configs
{
  using System.Windows.Data;
  using SolraDex.AlyCE.UI.Common.Components.Controls.Panels;

  public class SelectedItemContainerPropertyBindingConfig : BasePropertyWithRuleBindingConfig
  {
    public SelectedItemContainerPropertyBindingConfig(string bindingPath)
      : this(bindingPath, BindingMode.TwoWay)
    { }

    public SelectedItemContainerPropertyBindingConfig(string bindingPath, BindingMode bindingMode)
      : base(BaseSelectedItemContainer.SelectedItemProperty, bindingPath, bindingMode, typeof(int))
    { }
  }
}
