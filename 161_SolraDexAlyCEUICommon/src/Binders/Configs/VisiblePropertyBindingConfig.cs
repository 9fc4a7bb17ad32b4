/*
 * Binding config for the component visible flag, one-way by default and typed as bool for the
 * rule-based base.
 */
namespace SolraDex.AlyCE.UI.Common.Binders.Configs
{
  using System.Windows.Data;
  using SolraDex.AlyCE.UI.Common.Components;

  public class VisiblePropertyBindingConfig : BasePropertyWithRuleBindingConfig
  {
    public VisiblePropertyBindingConfig(string bindingPath)
      : this(bindingPath, BindingMode.OneWay)
    { }

    public VisiblePropertyBindingConfig(string bindingPath, BindingMode bindingMode)
      : base(BaseComponent.VisibleProperty, bindingPath, bindingMode, typeof(bool))
    { }
  }
}
