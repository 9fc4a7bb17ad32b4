/*
 * Describes a manager by name, kind and base class, tied to its DTO both by name and by
 * descriptor.
 */
using SolraDex.AlyCE.Common.Interfaces;
using SolraDex.AlyCE.MetaData.Resources;
using SolraDex.AlyCE.RepositoryModel.Services;
using SolraDex.AlyCE.Shared;

namespace SolraDex.AlyCE.MetaData.Descriptors.Services {
  public interface IManagerDescriptor {
    string ManagerName { get; set; }
    EmbeddedManagerTypeEnum ManagerType { get; set; }
    string BaseClassName { get; set; }
    string DTOName { get; set; }
    IDTODescriptor DTODescriptor { get; set; }
  }
}
