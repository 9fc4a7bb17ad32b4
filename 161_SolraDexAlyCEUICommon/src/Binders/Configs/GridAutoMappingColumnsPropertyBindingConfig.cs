/*
 * Binding config for the grid's automatic column-mapping property; the path-only constructor
 * chains to the two-argument one with TwoWay, which passes property, path and mode to the base.
 */
namespace SolraDex.AlyCE.UI.Common.Binders.Configs
{
  using System.Windows.Data;
  using SolraDex.AlyCE.UI.Common.Components.Controls;

  public class GridAutoMappingColumnsPropertyBindingConfig : BasePropertyBindingConfig
  {
    public GridAutoMappingColumnsPropertyBindingConfig(string bindingPath)
      : this(bindingPath, BindingMode.TwoWay)
    { }

    public GridAutoMappingColumnsPropertyBindingConfig(string bindingPath, BindingMode bindingMode)
      : base(BRIRENEXGrid.ColumnsAutoMappingProperty,bindingPath, bindingMode)
    { }
  }
}
