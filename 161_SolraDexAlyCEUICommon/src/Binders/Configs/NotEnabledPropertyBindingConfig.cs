/*
 * Enabled-property binding config whose converter is the one the enabled config builds, wrapped in
 * a NotConverter; the constructors only forward, so the defaults come from the enabled config.
 */
namespace SolraDex.AlyCE.UI.Common.Binders.Configs
{
  using System.Windows.Data;
  using SolraDex.AlyCE.UI.Common.Binders.Converters;

  public class NotEnabledPropertyBindingConfig : EnabledPropertyBindingConfig
  {
    public NotEnabledPropertyBindingConfig(string bindingPath)
      : base(bindingPath)
    { }
    public NotEnabledPropertyBindingConfig(string bindingPath, BindingMode bindingMode)
      : base(bindingPath, bindingMode)
    { }

    public override IValueConverter CreateConverter()
    {
      var converter = base.CreateConverter();
      return new NotConverter(converter);
    }
  }
}
