/*
 * Flat, fully settable record of a component, linking it to its group by name and carrying a byte
 * customization level.
 */
using SolraDex.AlyCE.Common.Interfaces;
using SolraDex.AlyCE.MetaData.Resources;
using SolraDex.AlyCE.RepositoryModel;

namespace SolraDex.AlyCE.MetaData.Descriptors {
  public interface IComponentDescriptor {
    string ComponentName { get; set; }
    string Description { get; set; }
    string GroupName { get; set; }
    byte CustomizationLevel { get; set; }
  }

}
