/*
 * A component inside a group; its name is read-only, while description, component chain and owning
 * group can be reassigned.
 */
using SolraDex.AlyCE.Common.Interfaces;
using SolraDex.AlyCE.MetaData.Resources;
using SolraDex.AlyCE.RepositoryModel;

namespace SolraDex.AlyCE.MetaData.Descriptors {
  public interface IComponent {
    string ComponentName { get; }
    string Description { get; set; }
    string ComponentChain { get; set; }
    IComponentGroup Group { get; set; }
  }
}
