/*
 * Describes a parameter object by business name, property collection and type info; all three
 * members are settable.
 */
using SolraDex.AlyCE.Common.Interfaces;
using SolraDex.AlyCE.MetaData.Resources;
using SolraDex.AlyCE.RepositoryModel;

namespace SolraDex.AlyCE.MetaData.Descriptors {
  public interface IObjectParamDescriptor {
    string BizName { get; set; }
    IPropertyDescriptorCollection Properties { get; set; }
    ITypeInfoDescriptor TypeInfoDescriptor { get; set; }
  }
}
