/*
 * Read-only binding config, one-way and bool by default as inherited, whose CreateConverter wraps
 * the converter from the read-only config in a NotConverter instead of returning it directly.
 */
namespace SolraDex.AlyCE.UI.Common.Binders.Configs
{
  using System.Windows.Data;
  using SolraDex.AlyCE.UI.Common.Binders.Converters;

  public class NotReadOnlyPropertyBindingConfig : ReadOnlyPropertyBindingConfig
  {
    public NotReadOnlyPropertyBindingConfig(string bindingPath)
      : base(bindingPath)
    { }
    public NotReadOnlyPropertyBindingConfig(string bindingPath, BindingMode bindingMode)
      : base(bindingPath, bindingMode)
    { }

    public override IValueConverter CreateConverter()
    {
      var converter = base.CreateConverter();
      return new NotConverter(converter);
    }
  }
}
