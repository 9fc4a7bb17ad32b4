/*
 * Binding config for the component tooltip; the constructors fill in OneWay and string where they
 * are omitted, so (path, typeof(int)) yields a one-way int binding.
 */
namespace SolraDex.AlyCE.UI.Common.Binders.Configs
{
  using System;
  using System.Windows.Data;
  using SolraDex.AlyCE.UI.Common.Components;

  public class TooltipPropertyBindingConfig : BasePropertyWithRuleBindingConfig
  {
    public TooltipPropertyBindingConfig(string bindingPath)
      : this(bindingPath, BindingMode.OneWay)
    { }

    public TooltipPropertyBindingConfig(string bindingPath, BindingMode bindingMode)
      : this(bindingPath, bindingMode, typeof(string))
    { }

    public TooltipPropertyBindingConfig(string bindingPath, Type bindingType)
      : this(bindingPath, BindingMode.OneWay, bindingType)
    { }

    /// <summary>
    /// Every other constructor ends here, and this is the only one that calls the base.
    /// </summary>
    public TooltipPropertyBindingConfig(string bindingPath, BindingMode bindingMode, Type bindingType)
    : base(BaseComponent.TooltipProperty, bindingPath, bindingMode, bindingType)
    { }
  }
}
