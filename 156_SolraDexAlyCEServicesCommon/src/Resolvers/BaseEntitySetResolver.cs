/*
 * AutoMapper member resolver that merges a list of DTOs into an entity collection. Each DTO is
 * matched to an existing element by comparing all key properties. It is then mapped through the
 * context's mapper onto that element, or onto a newly created entity, and added to a new
 * collection in DTO order. Existing elements that no DTO matches are appended afterwards with
 * State set to Removed.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using AutoMapper;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.MetaData;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.Services.Common.DTO;
using SolraDex.AlyCE.Shared.Diagnostics;

namespace SolraDex.AlyCE.Services.Common.Resolvers
{
    /// <summary>
    /// Implements a resolver for a specific entity set. 
    /// </summary>
    /// <typeparam name="TEntitySet">The type of the entity set.</typeparam>
    /// <typeparam name="TEntityElement">The type of the entity element.</typeparam>
    public abstract class BaseEntitySetResolver<TEntitySet, TEntityElement> 
        : IMemberValueResolver<IDTO, BaseEntity, IEnumerable<IDTO>, TEntitySet>
        where TEntitySet : EntityCollection<TEntityElement>, new()
        where TEntityElement : BaseEntity
    {
        #region IMemberValueResolver<IDTO,BaseEntity,IEnumerable<IDTO>,TEntitySet> Members

        public TEntitySet Resolve(
            IDTO dto, 
            BaseEntity entity, 
            IEnumerable<IDTO> items, 
            TEntitySet elementSet, 
            ResolutionContext context)
        {
            if (dto == null) throw new ArgumentNullException("dto");
            if (entity == null) throw new ArgumentNullException("entity");
            if (context == null) throw new ArgumentNullException("context");

            // A null DTO list counts as empty, so every existing element ends up marked Removed.
            if (items == null)
                items = new List<IDTO>();

            // With no existing set, every DTO is mapped onto a new entity.
            if (elementSet == null)
                elementSet = new TEntitySet();

            // The items are materialized once so the removal pass can enumerate them again.
            var listDto = items as IList<IDTO> ?? items.ToList();
            // NOTE: in this way we rebuild the collection as the sorting order of the collection save is different
            var resolvedList = new TEntitySet();

            // import dto
            foreach (var item in listDto)
            {
                // search already existing object or create a new one
                var mappingSource = elementSet.SingleOrDefault(o => AreEquals(item, o));
                // No element has matching keys, so a new entity is created through the existing
                // set. The SingleOrDefault above throws if two elements match the same DTO.
                if (mappingSource == null)
                {
                    mappingSource = elementSet.CreateNewEntity();
                }

                if(Logger.IsDebugEnabled()) Logger.Debug("BaseEntitySetResolver: BEFORE => STATE='{0}'", mappingSource.State);
                //and update it
                mappingSource = context.Mapper.Map(item, mappingSource);
                if (Logger.IsDebugEnabled()) Logger.Debug("BaseEntitySetResolver: AFTER => STATE ='{0}'", mappingSource.State);
                // save into list
                resolvedList.Add(mappingSource);
            }

            // import entity elements missing in dto
            foreach (var element in elementSet)
            {
                // SingleOrDefault throws here if two DTOs carry the same key values.
                var dto2 = listDto.SingleOrDefault(o => AreEquals(o, element));
                if (dto2 != null)
                    continue;

                // mark as removed and merge back
                element.State = State.Removed;
                // Removed elements are kept in the result, after all the DTO-based entries, rather
                // than dropped.
                resolvedList.Add(element);
            }

            return resolvedList;
        }

        private static bool AreEquals(IDTO dto, BaseEntity entity)
        {
            if (dto == null) throw new ArgumentNullException("dto");
            if (entity == null) throw new ArgumentNullException("entity");

            IEntityDescriptor ed = entity.CurrentEntityDescriptor;

            // If the entity has no key properties, the loop body never runs and the method returns
            // true, so the entity matches any DTO.
            var keysDesc = ed.Properties.Where(p => p.IsKey);

            foreach (var keyDesc in keysDesc)
            {
                string propName = keyDesc.PropertyName;

                var entityPropValue = entity.GetPropertyValue(propName);

                // DTO properties are found by the entity key's property name. A missing one cannot
                // be matched, so it is logged and an exception is thrown.
                var dtoProp = DTOUtils.GetDTOProperty(dto.GetType(), propName);

                if (dtoProp == null)
                {
                    string errMsg = string.Format("Expected DTO property not found for EntityKeyProperty '{0}'", propName);
                    if(Logger.IsErrorEnabled()) Logger.Error("DTOUtils.AreEquals: {0}", errMsg);
                    throw new InvalidOperationException(errMsg);
                }

                var dtoPropValue = DTOUtils.GetPropertyValue(dto, dtoProp.Name);

                // Passing true makes Type.GetType throw when the name cannot be resolved. For
                // example, with a key type of System.Int32, a DTO value of "42" converts to the
                // int 42 and equals an entity value of 42, while a non-numeric string throws
                // during conversion.
                var typ = Type.GetType(keyDesc.PropertyDomainInfo.SystemTypeName, true);
                if (dtoPropValue != null)
                    dtoPropValue = Convert.ChangeType(dtoPropValue, typ);

                // check if they are equals
                if (!object.Equals(entityPropValue, dtoPropValue))
                    return false; // not equal
            }

            return true;
        }

        #endregion

        /// <summary>
        /// Each closed generic type gets its own copy of this static field, and every copy is set
        /// from FwLogger.
        /// </summary>
        private static readonly ILogManager Logger = FrameworkServices.FwLogger;
    }
}
