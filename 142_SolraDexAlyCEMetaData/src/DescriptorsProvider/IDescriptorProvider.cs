/*
 * Gateway to the application metadata, combining the controller and DTO reads of
 * IServiceDescriptorProvider with lookups of business objects, entities, properties, groups,
 * components, range values, queries, component settings, deserialization levels and the sidebar.
 * Its signatures mostly mirror IDescriptorsDal but return interfaces, for example
 * IList<IBizDescriptor> instead of IList<BizDescriptor>. It adds FindDescriptorsFromEntityName and
 * TryValidateBizDescriptor, and returns whole descriptors in places where the DAL returns names or
 * string pairs.
 */
using System;
using System.Collections.Generic;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.Common.Interfaces;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.MetaData.Resources;
using SolraDex.AlyCE.Protocol;

namespace SolraDex.AlyCE.MetaData.DescriptorsProvider {
  /// <summary>
  /// Questa interfaccia permette di leggere la meta-descrizione di una
  /// applicazione o componente definitia tramite TSRE
  /// </summary>
  public interface IDescriptorProvider : IServiceDescriptorProvider {
    /// <summary>
    /// restituisce la lista dei DALs contenuti in una applicazione o componente
    /// </summary>
    /// <param name="componentName">Nome che identifica
    /// l'applicazione o il componente
    /// </param>
    /// <returns>Lista dei DALs</returns>
    IList<string> GetBizList(string componentName);

    IList<IBizDescriptor> GetBizDescriptorLists();

    IList<IBizDescriptor> GetBizDescriptorLists(string componentName);

    IBizDescriptor FindDescriptorsFromBizName(string bizName);

    /// <summary>
    /// The parameterless overload has no counterpart in IDescriptorsDal, whose RetrieveEntityNames
    /// always takes fillEntities.
    /// </summary>
    IList<IEntityDescriptor> RetrieveEntityNames();

    IList<IEntityDescriptor> RetrieveEntityNames(bool fillEntities);

    IEntityDescriptor FindDescriptorsFromRootEntityName(string entityName);

    IEntityDescriptor FindDescriptorsFromEntityName(string entityName);

    IPropertyDescriptor GetPropertyDescriptorFromDbField(string dbField);

    /// <summary>
    /// Returns property descriptors, where IDescriptorsDal.GetLinkedProperties returns string
    /// pairs; InsertLinkedProperties takes the entity, linked entity and linked property names.
    /// </summary>
    IPropertyDescriptorCollection GetLinkedProperties(string entityName);

    void InsertLinkedProperties(string entityName, string entityLinked, string propertyLinked);

    IPropertyDescriptorCollection GetPropertiesAttributiEstesi(IEntityDescriptor entityDescriptor, Nullable<short> extendedAttributesType);

    /// <summary>
    /// Returns an entity descriptor for an extended-attribute type, where
    /// IDescriptorsDal.FindEntityNameFromAttributiEstesiTipo returns only a string.
    /// </summary>
    IEntityDescriptor FindDescriptorsFromAttributiEstesiTipo(short extendedAttributesType);

    IList<string> GetGroupList();

    string GetGroupFromBizName(string bizName);

    string GetGroupFromComponentName(string componentName);

    IComponentGroupDescriptor GetComponentGroupDescriptor(string groupName);

    IList<string> GetComponentList();

    IList<string> GetComponentList(string groupName);

    string GetComponentFromBizName(string bizName);

    IComponentDescriptor ReadComponentDescriptor(string componentName);

    bool TryValidateBizDescriptor(IBizDescriptor bizDescriptor);
    IDeserializationLevelDescriptor FindDeserializationLevel(string entityName, string deserializationName);

    IList<IDeserializationLevelDescriptor> GetRelatedDeserializationLevels(string entityName);

    IList<IDeserializationLevelDescriptor> GetAllDeserializationLevels();

    RangeValueCollection GetRangeValueCollection(string rangeName);

    IList<string> GetRangeValueCollectionList();

    IList<Guid> GetAllQueryIds();

    IList<IQueryDescriptorItemDescriptor> GetAllQueries();

    IQueryDescriptorItemDescriptor GetQuery(Guid id);

    IList<IQueryDescriptorItemDescriptor> FindQueries(string queryName);

    IQueryDescriptorItemDescriptor GetQuery(string queryName);

    IList<IComponentSettingsItemDescriptor> GetAllComponentSettings(IComponentSettingsSearchDescriptor search);

    IComponentSettingsItemDescriptor GetComponentSettings(IComponentSettingsBaseSearchDescriptor search, string itemName);

    IComponentSettingsItemDescriptor GetComponentSettings(int id);

    IComponentSettingsItemDescriptor GetGroupComponentSettings(IComponentSettingsSearchDescriptor search, string itemName);

    IList<IApplicationGroup> GetAvailablesGroupsCodes();

    /// <summary>
    /// subIdVoceTs defaults to 0 only when called through this interface type:
    /// GetSideBarForCurrentUser(5) passes 0 here, while the same one-argument call through
    /// IDescriptorsDal does not compile.
    /// </summary>
    IEnumerable<ISideBarItemDescriptor> GetSideBarForCurrentUser(long idVoceTs, int subIdVoceTs = 0);
  }
}
