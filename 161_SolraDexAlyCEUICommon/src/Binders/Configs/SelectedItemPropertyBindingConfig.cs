/*
 * Binding config for a range-values control's selected item, two-way by default, whose converter
 * depends on a flag set at construction.
 */
namespace SolraDex.AlyCE.UI.Common.Binders.Configs
{
  using System.Windows.Data;
  using SolraDex.AlyCE.UI.Common.Binders.Converters;
  using SolraDex.AlyCE.UI.Common.Components.Controls;

  public class SelectedItemPropertyBindingConfig : BasePropertyBindingConfig
  {
    /// <summary>
    /// Read each time CreateConverter runs, so setting it after construction changes the result;
    /// both constructors make it true unless told otherwise.
    /// </summary>
    public bool HandleAsValueType { get; set; }

    public SelectedItemPropertyBindingConfig(string bindingPath)
      : this(bindingPath, BindingMode.TwoWay, true)
    { }
    public SelectedItemPropertyBindingConfig(string bindingPath, BindingMode bindingMode, bool handleAsValueType = true)
      : base(BaseRangeValuesControl.SelectedItemProperty, bindingPath, bindingMode)
    {
      this.HandleAsValueType = handleAsValueType;
    }

    public override IValueConverter CreateConverter()
    {
      // True gives a fresh StringToRangeValueItemConverter on each call; false returns null
      // instead.
      if (this.HandleAsValueType)
      {
        return new StringToRangeValueItemConverter();
      }
      return null;
    }
  }
}
