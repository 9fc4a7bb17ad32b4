/*
 * Binding config for the grid's focused-row property; the path-only constructor picks TwoWay, and
 * both constructors forward property, path and mode to the base.
 */
namespace SolraDex.AlyCE.UI.Common.Binders.Configs
{
  using System.Windows.Data;
  using SolraDex.AlyCE.UI.Common.Components.Controls;

  public class GridRowFocusedPropertyBindingConfig : BasePropertyBindingConfig
  {
    public GridRowFocusedPropertyBindingConfig(string bindingPath)
      :this(bindingPath, BindingMode.TwoWay)
    { }

    public GridRowFocusedPropertyBindingConfig(string bindingPath, BindingMode bindingMode)
      : base(BRIRENEXGrid.RowFocusedProperty, bindingPath, bindingMode)
    { }
  }
}
