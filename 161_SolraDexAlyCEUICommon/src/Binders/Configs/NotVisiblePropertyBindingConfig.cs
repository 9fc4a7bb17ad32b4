/*
 * Visibility binding config that keeps the visible property, OneWay default and bool type of its
 * base but returns the base converter wrapped in a NotConverter.
 */
namespace SolraDex.AlyCE.UI.Common.Binders.Configs
{
  using System.Windows.Data;
  using SolraDex.AlyCE.UI.Common.Binders.Converters;

  public class NotVisiblePropertyBindingConfig : VisiblePropertyBindingConfig
  {
    public NotVisiblePropertyBindingConfig(string bindingPath)
      : base(bindingPath)
    { }

    public NotVisiblePropertyBindingConfig(string bindingPath, BindingMode bindingMode)
      : base(bindingPath, bindingMode)
    { }

    public override IValueConverter CreateConverter()
    {
      var converter = base.CreateConverter();
      return new NotConverter(converter);
    }
  }
}
