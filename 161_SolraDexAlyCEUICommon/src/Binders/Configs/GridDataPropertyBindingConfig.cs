/*
 * Binding config that connects the grid's data property to a source path, two-way unless a mode is
 * given, with no binding type passed to the base.
 */
namespace SolraDex.AlyCE.UI.Common.Binders.Configs
{
  using System.Windows.Data;
  using SolraDex.AlyCE.UI.Common.Components;
  using SolraDex.AlyCE.UI.Common.Components.Controls;

  public class GridDataPropertyBindingConfig : BasePropertyBindingConfig
  {
    public GridDataPropertyBindingConfig(string bindingPath)
      : this(bindingPath, BindingMode.TwoWay)
    { }

    public GridDataPropertyBindingConfig(string bindingPath, BindingMode bindingMode)
      : base(BRIRENEXGrid.DataProperty, bindingPath, bindingMode)
    { }
  }
}
