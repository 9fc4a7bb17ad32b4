/*
 * Describes one entity: its properties, linked properties, internal and external relations,
 * descriptions, type info and owning business object, plus base-type data for hierarchies and its
 * derived entities. It also carries ordering entries, available deserialization levels and
 * extended-attribute settings, and answers lookups for a property or a child entity by name. The
 * flags at the end are get-only, so callers cannot set them through this interface.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.Common.Interfaces;
using SolraDex.AlyCE.MetaData.Resources;
using SolraDex.AlyCE.RepositoryModel;
using SolraDex.AlyCE.Shared;

namespace SolraDex.AlyCE.MetaData.Descriptors {
  public interface IEntityDescriptor {
    string EntityName { get; set; }

    IPropertyDescriptorCollection Properties { get; set; }

    IPropertyDescriptorCollection PropertiesLinked { get; set; }

    IRelationDescriptorCollection InternalRelations { get; set; }

    IRelationDescriptorCollection ExternalRelations { get; set; }

    IDescriptions Descriptions { get; set; }

    ITypeInfoDescriptor TypeInfoDescriptor { get; set; }

    IBizDescriptor BizDescriptor { get; set; }

    IBizNameList BizNames { get; set; }

    ITypeInfoDescriptor TypeSetInfoDescriptor { get; set; }

    ITypeInfoDescriptor TypeKeyInfoDescriptor { get; set; }

    /// <summary>
    /// DerivedEntities holds the concrete EntityDescriptor type rather than the interface, so only
    /// that class can be added.
    /// </summary>
    Collection<EntityDescriptor> DerivedEntities { get; set; }

    IOrderingInfoDescriptorCollection OrderingInfos { get; set; }

    IEnumerable<IActivationInfo> RetriveActivationInfoServer();

    IPropertyDescriptor FindPropertyDescriptor(string entityName, string propertyName);

    IEntityDescriptor FindChildEntityDescriptor(string entityName);

    bool IsFreeExtension { get; set; }

    /// <summary>
    /// Nullable, so an entity can carry no extended-attribute type at all.
    /// </summary>
    Nullable<short> ExtendedAttributesType { get; set; }

    IAvailableDeserializationLevelCollection AvailableDeserializationLevels { get; set; }

    HierarchyType HierarchyType { get; set; }

    IPropertyDescriptor TPHPropertyDescriptor { get; set; }

    string TPHDiscriminatorValue { get; set; }

    EmbeddedEntityTypeEnum EmbeddedEntityType { get; set; }

    IPropertyDescriptor IsRowNumberPropertyDescriptor { get; }

    bool IsDBmapped { get; }

    IPropertyDescriptor DescriptionProperty { get; }

    bool IsStatoAttualeSupported { get; }

    bool IsAttributiEstesiSupported { get; }

    bool IsDMSSupported { get; }
  }
}
