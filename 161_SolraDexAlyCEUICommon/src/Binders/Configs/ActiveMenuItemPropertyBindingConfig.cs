/*
 * Binding config that ties a menu's selected-item property to a source path, two-way unless
 * another mode is given, and hands int to the rule-based base as the binding type.
 */
namespace SolraDex.AlyCE.UI.Common.Binders.Configs
{
  using System.Windows.Data;
  using SolraDex.AlyCE.UI.Common.Components.Controls.Menu;

  public class ActiveMenuItemPropertyBindingConfig : BasePropertyWithRuleBindingConfig
  {
    public ActiveMenuItemPropertyBindingConfig(string bindingPath)
      : this(bindingPath, BindingMode.TwoWay) 
    { }

    public ActiveMenuItemPropertyBindingConfig(string bindingPath, BindingMode bindingMode)
      : base(BaseMenuWithSelectedItem.SelectedItemProperty, bindingPath, bindingMode, typeof(int))
    { }
  }
}
