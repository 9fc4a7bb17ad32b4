/*
 * Writable side of the descriptor store: it inherits every read of IDescriptorsDal and adds
 * publish and delete for business objects, range value collections, components, component groups
 * and deserialization levels, plus SetQuery for a query by Guid. Range value collections are read
 * back as the concrete RangeValueCollectionDescriptor but published through the interface, and
 * deserialization levels are handled here through the concrete DeserializationLevelDescriptor,
 * while the base reads them through the interface.
 */
using System;
using System.Collections.Generic;
using SolraDex.AlyCE.Common.Interfaces;
using SolraDex.AlyCE.MetaData.Resources;
using SolraDex.AlyCE.RepositoryModel;

namespace SolraDex.AlyCE.MetaData.Descriptors {
  public interface IDescriptorDal : IDescriptorsDal {

    #region metodi pubblici

    void PublishBizDescriptor(IBizDescriptor bizDescriptor);

    void DeleteBizDescriptor(string bizName);

    /// <summary>
    /// Hides the base GetComponentList with a List&lt;string&gt; return; a call through this
    /// interface binds to this one, so an implementer must supply both, at least one of them
    /// explicitly.
    /// </summary>
    List<string> GetComponentList();

    void SetQuery(Guid id, string description, string xml);

    RangeValueCollectionDescriptor GetRangeValueCollectionDescriptor(string rangeName);

    void PublishRangeValueCollectionDescriptor(IRangeValueCollectionDescriptor rangeDescriptor);

    void DeleteRangeValueCollectionDescriptor(IRangeValueCollectionDescriptor rangeDescriptor);

    IList<string> GetComponentDescriptorListFromComponentName(string componentName);

    void PublishComponentDescriptor(IComponentDescriptor component);

    void DeleteComponentDescriptor(IComponentDescriptor component);

    void PublishComponentGroupDescriptor(IComponentGroupDescriptor componentGroup);

    void DeleteComponentGroupDescriptor(IComponentGroupDescriptor componentGroup);

    DeserializationLevelDescriptor FindDeserializationLevelDescriptor(string entityName, string deserializationName);

    void PublishDeserializationLevelDescriptor(DeserializationLevelDescriptor dlevel);

    void DeleteDeserializationLevelDescriptor(DeserializationLevelDescriptor dlevel);

    List<DeserializationLevelDescriptor> RetrieveDeserializationLevel(string entityName);

    List<DeserializationLevelDescriptor> GetAllDeserializationLevel();

    #endregion metodi pubblici
  }
}
