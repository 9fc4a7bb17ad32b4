/*
 * Describes a controller by name, kind, base class and component, and links it to its manager both
 * by name and by descriptor.
 */
using SolraDex.AlyCE.Common.Interfaces;
using SolraDex.AlyCE.MetaData.Resources;
using SolraDex.AlyCE.RepositoryModel.Services;
using SolraDex.AlyCE.Shared;

namespace SolraDex.AlyCE.MetaData.Descriptors.Services {
  public interface IControllerDescriptor {
    string ControllerName { get; set; }
    EmbeddedControllerTypeEnum ControllerType { get; set; }
    string BaseClassName { get; set; }
    string ComponentName { get; set; }
    string ManagerName { get; set; }
    IManagerDescriptor ManagerDescriptor { get; set; }
  }
}
