/*
 * Image binding config, so it targets the button image and defaults to TwoWay, whose
 * CreateConverter returns a new OrderTypesToImageConverter and never asks the base for a
 * converter.
 */
namespace SolraDex.AlyCE.UI.Common.Binders.Configs
{
  using System.Windows.Data;
  using SolraDex.AlyCE.UI.Common.Binders.Converters;

  public class OrderTypesToImagePropertyPropertyBindingConfig : ImagePropertyBindingConfig
  {
    public OrderTypesToImagePropertyPropertyBindingConfig(string bindingPath)
      : base(bindingPath)
    { }
    public OrderTypesToImagePropertyPropertyBindingConfig(string bindingPath, BindingMode bindingMode)
      :base(bindingPath, bindingMode)
    { }

    public override IValueConverter CreateConverter()
    {
      return new OrderTypesToImageConverter();
    }
  }
}
