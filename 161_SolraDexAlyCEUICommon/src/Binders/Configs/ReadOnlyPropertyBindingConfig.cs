/*
 * Binding config for the component read-only flag, one-way by default, that passes bool as the
 * binding type to the rule-based base.
 */
namespace SolraDex.AlyCE.UI.Common.Binders.Configs
{
  using System.Windows.Data;
  using SolraDex.AlyCE.UI.Common.Components;

  public class ReadOnlyPropertyBindingConfig : BasePropertyWithRuleBindingConfig
  {
    public ReadOnlyPropertyBindingConfig (string bindingPath)
      : this(bindingPath, BindingMode.OneWay)
    { }

    public ReadOnlyPropertyBindingConfig(string bindingPath, BindingMode bindingMode)
      : base(BaseComponent.ReadOnlyProperty, bindingPath, bindingMode, typeof(bool))
    { }
  }
}
