/*
 * Describes one business object by name, root entity, owning component, data access layer, type
 * info, embedding kind and base class; all members are settable.
 */
using SolraDex.AlyCE.Common.Interfaces;
using SolraDex.AlyCE.MetaData.Resources;
using SolraDex.AlyCE.RepositoryModel;
using SolraDex.AlyCE.Shared;

namespace SolraDex.AlyCE.MetaData.Descriptors {
  public interface IBizDescriptor {
    string BizName { get; set; }

    IEntityDescriptor EntityRoot { get; set; }

    ITypeInfoDescriptor TypeInfoDescriptor { get; set; }

    string ComponentName { get; set; }

    IDalDescriptor DalDescriptor { get; set; }

    EmbeddedBizTypeEnum EmbeddedBizType { get; set; }

    string BaseClassName { get; set; }
  }
}
