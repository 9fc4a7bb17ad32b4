/*
 * A stored settings item that inherits the search fields and adds a read-only Id, an item name and
 * the settings as serialized text.
 */
using SolraDex.AlyCE.Common.Interfaces;
using SolraDex.AlyCE.MetaData.Resources;
using SolraDex.AlyCE.RepositoryModel;

namespace SolraDex.AlyCE.MetaData.Descriptors {
  public interface IComponentSettingsItemDescriptor : IComponentSettingsSearchDescriptor {
    int Id { get; }
    string ItemName { get; set; }
    string SerializedData { get; set; }
  }
}
