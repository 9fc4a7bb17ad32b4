/*
 * Read access to the stored application metadata, plus write access for queries, named queries,
 * linked properties and component settings. Callers look up business objects, entities and
 * properties by name or database field, move between groups, components and business objects in
 * either direction, read range value collections and extended attributes, and read controller,
 * DTO, sidebar and deserialization level descriptors. Queries are addressed both by Guid and by
 * name, and component settings either by id or by a search descriptor plus item name.
 */
using System;
using System.Collections.Generic;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.Common.Interfaces;
using SolraDex.AlyCE.MetaData.Descriptors.Services;
using SolraDex.AlyCE.MetaData.Resources;
using SolraDex.AlyCE.Protocol;
using SolraDex.AlyCE.RepositoryModel;

namespace SolraDex.AlyCE.MetaData.Descriptors {
  public interface IDescriptorsDal {
    IList<BizDescriptor> GetBizDescriptors();

    IList<BizDescriptor> GetBizDescriptors(string componentName);

    IList<EntityDescriptor> RetrieveEntityNames(bool fillEntities);

    IBizDescriptor FindDescriptorsFromBizName(string bizName);

    IEntityDescriptor FindDescriptorsFromRootEntityName(string rootEntityName);

    string GetBizFromEntityName(string entityName);

    IPropertyDescriptor GetPropertyDescriptorFromDbField(string dbField);

    RangeValueCollection GetRangeValueCollection(string rangeName);

    IList<string> GetRangeValueCollectionList();

    IList<string> GetBizList(string componentName);

    IList<string> GetComponentList();

    IList<string> GetComponentList(string groupName);

    IList<string> GetGroupList();

    string GetGroupFromComponentName(string componentName);

    string GetGroupFromBizName(string bizName);

    string GetComponentFromBizName(string bizName);

    /// <summary>
    /// extendedAttributesType is nullable, so this lookup can be made without an extended-attribute
    /// type.
    /// </summary>
    IPropertyDescriptorCollection GetPropertiesAttributiEstesi(IEntityDescriptor entityDescriptor, Nullable<short> extendedAttributesType);

    string FindEntityNameFromAttributiEstesiTipo(short extendedAttributesType);

    /// <summary>
    /// Each linked property comes back as a pair of strings; InsertLinkedProperties stores a root
    /// entity name, a linked entity name and a linked property name.
    /// </summary>
    IEnumerable<Tuple<string, string>> GetLinkedProperties(string entityName);

    void InsertLinkedProperties(string entityNameRoot, string entityNameLinked, string propertyNameLinked);

    IList<Guid> GetAllQueryIds();

    IList<IQueryDescriptorItemDescriptor> GetAllQueries();

    IQueryDescriptorItemDescriptor GetQuery(Guid id);

    /// <summary>
    /// FindQueries returns a list for a name, while GetQuery(string) returns a single descriptor
    /// for a name.
    /// </summary>
    IList<IQueryDescriptorItemDescriptor> FindQueries(string queryName);

    IQueryDescriptorItemDescriptor GetQuery(string queryName);

    void PublishQuery(IQueryDescriptorItemDescriptor item);

    /// <summary>
    /// The description is passed apart from the item here, although the item also carries its own
    /// Description property.
    /// </summary>
    void PublishNamedQuery(INamedQueryDescriptorItemDescriptor item, string description);

    void DeleteNamedQuery(INamedQueryDescriptorItemDescriptor item);

    /// <summary>
    /// DeleteQuery reports its outcome as a bool, unlike the void publish and named-query delete
    /// methods.
    /// </summary>
    bool DeleteQuery(Guid id);

    IList<IComponentSettingsItemDescriptor> GetAllComponentSettings(IComponentSettingsSearchDescriptor search);

    IComponentSettingsItemDescriptor GetComponentSettings(IComponentSettingsBaseSearchDescriptor search, string itemName);

    IComponentSettingsItemDescriptor GetComponentSettings(int id);

    IComponentSettingsItemDescriptor GetGroupComponentSettings(IComponentSettingsSearchDescriptor search, string itemName);

    IList<IApplicationGroup> GetAvailablesGroupsCodes();

    /// <summary>
    /// forceNewElement defaults to false; defaults bind by the compile-time type, and both this
    /// interface and IFullDescriptorProvider declare false, so an omitted argument is false through
    /// either.
    /// </summary>
    void PublishComponentSettings(IComponentSettingsItemDescriptor item, bool forceNewElement = false);

    void DeleteComponentSettings(IComponentSettingsItemDescriptor item);

    /// <summary>
    /// Settings can be deleted by item, returning nothing, or by id, returning a bool.
    /// </summary>
    bool DeleteComponentSettings(int id);

    IComponentGroupDescriptor GetComponentGroupDescriptor(string groupName);

    IComponentDescriptor ReadComponentDescriptor(string componentName);

    /// <summary>
    /// subIdVoceTs has no default here, unlike IDescriptorProvider where it defaults to 0, so a
    /// call through this interface must pass it.
    /// </summary>
    IEnumerable<ISideBarItemDescriptor> GetSideBarForCurrentUser(long idVoceTs, int subIdVoceTs);

    IControllerDescriptor ReadControllerDescriptor(string controllerName);

    IList<string> ReadControllerDescriptorNamesByComponent(string componentName);

    IDTODescriptor ReadDTODescriptor(string dtoName);

    /// <summary>
    /// Deserialization levels are read as IDeserializationLevelDescriptor, which adds an entity
    /// name to the name and level pair.
    /// </summary>
    IList<IDeserializationLevelDescriptor> GetRelatedDeserializationLevels(string entityName);

    IList<IDeserializationLevelDescriptor> GetAllDeserializationLevels();

    IDeserializationLevelDescriptor FindDeserializationLevel(string entityName, string deserializationName);
  }
}
