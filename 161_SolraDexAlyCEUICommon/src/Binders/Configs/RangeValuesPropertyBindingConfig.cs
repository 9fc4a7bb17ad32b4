/*
 * Binding config for a range-values control's list of values; unlike the grid and image configs,
 * its path-only constructor defaults to OneWay rather than TwoWay.
 */
namespace SolraDex.AlyCE.UI.Common.Binders.Configs
{
  using System.Windows.Data;
  using SolraDex.AlyCE.UI.Common.Components.Controls;

  public class RangeValuesPropertyBindingConfig : BasePropertyBindingConfig
  {
    public RangeValuesPropertyBindingConfig(string bindingPath)
      : this(bindingPath, BindingMode.OneWay)
    { }

    public RangeValuesPropertyBindingConfig(string bindingPath, BindingMode bindingMode)
      : base(BaseRangeValuesControl.RangeValuesProperty, bindingPath, bindingMode)
    { }
  }
}
