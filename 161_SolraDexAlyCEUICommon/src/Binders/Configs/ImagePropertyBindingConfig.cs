/*
 * Binding config for a button's image property, two-way by default; the order-types image config
 * derives from it to reuse this target property and default.
 */
namespace SolraDex.AlyCE.UI.Common.Binders.Configs
{
  using System.Windows.Data;
  using SolraDex.AlyCE.UI.Common.Components;
  using SolraDex.AlyCE.UI.Common.Components.Controls;

  public class ImagePropertyBindingConfig : BasePropertyBindingConfig
  {
    public ImagePropertyBindingConfig(string bindingPath)
      : this(bindingPath, BindingMode.TwoWay)
    { }
    public ImagePropertyBindingConfig(string bindingPath, BindingMode bindingMode)
      : base(BRIRENEXButton.ImageProperty, bindingPath, bindingMode)
    { }
  }
}
