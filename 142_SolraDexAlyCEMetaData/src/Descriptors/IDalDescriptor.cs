/*
 * Describes a data access layer by name, type info and embedding kind;
 * IBizDescriptor.DalDescriptor points to one.
 */
using SolraDex.AlyCE.Common.Interfaces;
using SolraDex.AlyCE.MetaData.Resources;
using SolraDex.AlyCE.RepositoryModel;
using SolraDex.AlyCE.Shared;

namespace SolraDex.AlyCE.MetaData.Descriptors {
  public interface IDalDescriptor {
    string DalName { get; set; }

    ITypeInfoDescriptor TypeInfoDescriptor { get; set; }

    EmbeddedDalTypeEnum EmbeddedDalType { get; set; }
  }
}
