/*
 * Flat settable record of a component group: name, description and a byte customization level, as
 * for components.
 */
using SolraDex.AlyCE.Common.Interfaces;
using SolraDex.AlyCE.MetaData.Resources;
using SolraDex.AlyCE.RepositoryModel;

namespace SolraDex.AlyCE.MetaData.Descriptors {
  public interface IComponentGroupDescriptor {
    string GroupName { get; set; }
    string Description { get; set; }
    byte CustomizationLevel { get; set; }
  }

}
