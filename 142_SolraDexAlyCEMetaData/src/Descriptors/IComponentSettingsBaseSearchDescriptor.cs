/*
 * Search key for component settings by component and context name; GetComponentSettings takes it
 * together with an item name.
 */
using SolraDex.AlyCE.Common.Interfaces;
using SolraDex.AlyCE.MetaData.Resources;
using SolraDex.AlyCE.RepositoryModel;

namespace SolraDex.AlyCE.MetaData.Descriptors {
  public interface IComponentSettingsBaseSearchDescriptor {
    string ComponentName { get; set; }
    string ContextName { get; set; }
  }

}
