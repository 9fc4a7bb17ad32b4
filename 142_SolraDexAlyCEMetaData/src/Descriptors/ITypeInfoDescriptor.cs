/*
 * Type data for a descriptor: activation info, base class name and the base entity descriptor, all
 * settable.
 */
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.Common.Interfaces;
using SolraDex.AlyCE.MetaData.Resources;
using SolraDex.AlyCE.RepositoryModel;

namespace SolraDex.AlyCE.MetaData.Descriptors {
  public interface ITypeInfoDescriptor {
    IActivationInfo Activation { get; set; }

    string BaseClassName { get; set; }

    IEntityDescriptor BaseEntityDescriptor { get; set; }
  }
}
