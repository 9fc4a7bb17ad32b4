/*
 * AutoMapper profile base that exposes its type map configurations through IProfileCollector and
 * provides a helper that copies key values from related entities onto an entity.
 * UpdateExternalRelations walks the entity's external relations. It keeps only those that the
 * DTO's descriptor also lists as external on the same navigation property. For each of these, it
 * calls the overridable SynchRelationProperty with every association property that is neither a
 * key nor a reference entity, passing that property's position.
 */
using System.Collections.Generic;
using System.Linq;
using AutoMapper;
using AutoMapper.Configuration;
using SolraDex.AlyCE.Services.Common.DTO;
using SolraDex.AlyCE.Shared.Diagnostics;

namespace SolraDex.AlyCE.Services.Common.Profiles
{
	public abstract class BaseProfile : Profile, IProfileCollector
	{
		IEnumerable<ITypeMapConfiguration> IProfileCollector.CollectConfigurations()
		{
			// Casting to the IProfileConfiguration interface gives access to TypeMapConfigs.
			return ((IProfileConfiguration)this).TypeMapConfigs;
		}

		protected void UpdateExternalRelations(BaseDTO dto, DomainModel.BaseEntity entity)
		{
			if (Logger.IsTraceEnabled()) Logger.Trace("Start Update external relation for dto {0} to entity {1}", dto.GetType().Name, entity.CurrentEntityDescriptor.EntityName);
			foreach (var relation in entity.CurrentEntityDescriptor.ExternalRelations)
			{
				if (Logger.IsTraceEnabled()) Logger.Trace("Synchronizing entity {0} relation {1}", entity.CurrentEntityDescriptor.EntityName, relation.RelationName);
				// Because this read sits inside the loop, the DTO descriptor is looked up once for
				// each relation.
				var dtoDescriptor = FrameworkServices.DescriptorProvider.ReadDTODescriptor(dto.GetType().Name);

				if (!dtoDescriptor.Relations.Any(r => r.IsExternal && string.Equals(r.EntityPrincipalNavigationPropertyName, relation.PrincipalNavigationPropertyName)))
				{
					if (Logger.IsTraceEnabled()) Logger.Trace("DTO {0} does not have this relation, it could have scalar values so this relation is skipped!", dtoDescriptor.DTOName);
					continue;
				}

				// index counts every principal property, skipped ones included, so it stays
				// aligned with DependentAssociationProperties. For example, a key at position 0 is
				// skipped, and the property at position 1 reads dependent property 1.
				var index = 0;
				foreach (var property in relation.PrincipalAssociationProperties)
				{
					// Skip mapping if property is a key or a reference entity
					if (property.PropertyDomainInfo.GEType == DomainModel.FormatTypeEnum.ReferenceEntity ||
						property.IsKey)
					{
						index++;
						continue;
					}

					SynchRelationProperty(entity, property, relation, index);
					index++;
				}
			}
		}

		protected virtual void SynchRelationProperty(DomainModel.BaseEntity entity, MetaData.Descriptors.IPropertyDescriptor property, MetaData.Descriptors.IRelationDescriptor relation, int index)
		{
			// If the navigation target is null or not a BaseEntity, relValue stays null and the
			// property is set to null.
			var relObj = entity.GetPropertyValue(relation.PrincipalNavigationPropertyName) as DomainModel.BaseEntity;
			object relValue = null;
			if (relObj != null)
				relValue = relObj.GetPropertyValue(relation.DependentAssociationProperties[index].PropertyName);

			// The value is written only when it differs, so matching values leave the entity
			// untouched.
			if (!object.Equals(relValue, entity.GetPropertyValue(property.PropertyName)))
			{
				if (Logger.IsDebugEnabled()) Logger.Debug("BaseProfile.UpdateExternalRelations=> setting value {0} in property {1}", relValue, property.PropertyName);
				entity.SetPropertyValue(property.PropertyName, relValue);
			}
		}

		protected ILogManager Logger = FrameworkServices.FwLogger;
	}
}
