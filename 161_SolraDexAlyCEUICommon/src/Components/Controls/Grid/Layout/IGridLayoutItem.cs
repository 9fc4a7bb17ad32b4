/*
 * Stored grid layout with an id, a name and XML text that converts to a component settings
 * descriptor.
 */
namespace SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Layout
{
  using SolraDex.AlyCE.MetaData.Descriptors;

  public interface IGridLayoutItem
  {
    int Id { get; set; }
    string Name { get; set; }
    string Xml { get; set; }
    bool IsNew { get; }
    bool IsEmpty { get; }
    IComponentSettingsItemDescriptor ToComponentSettingsItem();
  }
}
