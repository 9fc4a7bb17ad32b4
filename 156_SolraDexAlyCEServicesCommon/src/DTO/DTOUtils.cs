/*
 * Converts request bodies into DTOs, reads and writes DTO properties by name through reflection,
 * and translates property names between DTOs and their entities. Any deserialization failure is
 * logged with the body and rethrown as BadRequestException. Name translation first consults
 * descriptor metadata from FrameworkServices.DescriptorProvider, keyed by the DTO type's short
 * name, and falls back to the static AutoMapper configuration when the DTO or the name is not
 * described there. ValidateDTO uses GetDTOProperty to attach DTO property names to validation
 * messages.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Linq;
using System.Reflection;

using AutoMapper;

using SolraDex.AlyCE.Shared.Diagnostics;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.Shared.Exceptions;
using SolraDex.AlyCE.Services.Common.Exceptions;
using SolraDex.AlyCE.Services.Common.Params;

namespace SolraDex.AlyCE.Services.Common.DTO
{
    public static class DTOUtils
    {
        /// <summary>
        /// Every log call below is guarded by a level check, so the full body is only written when
        /// that level is enabled.
        /// </summary>
        private static readonly ILogManager Logger = FrameworkServices.FwLogger;

        /// <summary>
        /// Casts the deserialized object to IDTO inside the try, so an object that does not
        /// implement IDTO fails with InvalidCastException and is reported as BadRequestException
        /// like a parser error.
        /// </summary>
        public static IDTO Map(string body, bool asXml, Type dtoType)
        {
            if (null == dtoType) throw new ArgumentNullException("dtoType");
            // An empty body is rejected with ArgumentNullException before parsing, so it never
            // becomes BadRequestException.
            if (string.IsNullOrEmpty(body)) throw new ArgumentNullException("body");

            try
            {
                object dto = asXml ? body.FromXml(dtoType) : body.FromJson(dtoType);
                return (IDTO)dto;
            }
            catch (Exception x)
            {
                // The message names only the format; the body goes to the error log, and the
                // original exception is kept as the inner exception.
                string err = string.Format("'{0}' deserialization failed", asXml ? "XML" : "JSON");
                if (Logger.IsErrorEnabled())
                {
                    Logger.Error("DTOUtils.Map => err='{0}', body='{1}'", err, body);
                    Logger.Error(x);
                }

                throw new BadRequestException(err, x);
            }
        }

        /// <summary>
        /// Same checks, logging and wrapping as the non-generic Map, but the target type comes from
        /// TDTO, so no cast is needed.
        /// </summary>
        public static TDTO Map<TDTO>(string body, bool asXml)
            where TDTO : class, IDTO, new()
        {
            if (string.IsNullOrEmpty(body)) throw new ArgumentNullException("body");

            try
            {
                return asXml ? body.FromXml<TDTO>() : body.FromJson<TDTO>();
            }
            catch (Exception x)
            {
                string err = string.Format("'{0}' deserialization failed", asXml ? "XML" : "JSON");
                if (Logger.IsErrorEnabled())
                {
                    Logger.Error("DTOUtils.Map => err='{0}', body='{1}'", err, body);
                    Logger.Error(x);
                }

                throw new BadRequestException(err, x);
            }
        }

        /// <summary>
        /// Returns public instance properties of the runtime type, minus the one named
        /// ExtensionData; reflection runs again on every call.
        /// </summary>
        public static IEnumerable<PropertyInfo> GetProperties(this IDTO dto)
        {
            if (null == dto) throw new ArgumentNullException("dto");

            Type type = dto.GetType();
            PropertyInfo[] propInfos = type.GetProperties(BindingFlags.Public | BindingFlags.Instance);
            return propInfos
                .Where(p => !string.Equals(p.Name, "ExtensionData"))
                .ToList();
        }

        /// <summary>
        /// Matches the name exactly and case-sensitively; SingleOrDefault throws if two properties
        /// share the name, and no match raises MissingPropertyException with the DTO type name and
        /// requested name.
        /// </summary>
        private static PropertyInfo GetPropertyInfo(this IDTO dto, string propertyName)
        {
            if (null == dto) throw new ArgumentNullException("dto");
            if (string.IsNullOrEmpty(propertyName)) throw new ArgumentNullException("propertyName");

            IEnumerable<PropertyInfo> allProperties = dto.GetProperties();
            PropertyInfo propInfo = allProperties.SingleOrDefault(s => string.Equals(propertyName, s.Name));
            if (null != propInfo) return propInfo;

            Type dtoType = dto.GetType();
            throw new MissingPropertyException(dtoType.Name, propertyName);
        }

        public static object GetPropertyValue(this IDTO dto, string propertyName)
        {
            if (null == dto) throw new ArgumentNullException("dto");
            if (string.IsNullOrEmpty(propertyName)) throw new ArgumentNullException("propertyName");

            PropertyInfo pi = dto.GetPropertyInfo(propertyName);
            return pi.GetValue(dto);
        }

        public static void SetPropertyValue(this IDTO dto, string propertyName, object value)
        {
            if (null == dto) throw new ArgumentNullException("dto");
            if (string.IsNullOrEmpty(propertyName)) throw new ArgumentNullException("propertyName");

            // DBNull.Value becomes null so it can be stored in reference or nullable properties,
            // which SetValue would otherwise reject; a DBNull column value thus sets a string
            // property to null.
            if (DBNull.Value.Equals(value)) value = null;

            PropertyInfo pi = dto.GetPropertyInfo(propertyName);
            pi.SetValue(dto, value);
        }

        public static PropertyInfo GetEntityProperty<TDTO>(string dtoPropertyName)
            where TDTO : class, IDTO
        {
            return GetEntityProperty(typeof(TDTO), dtoPropertyName);

        }

        /// <summary>
        /// Path: descriptor for the DTO's short type name, then a property descriptor whose
        /// PropertyName matches ignoring case, else a relation whose DTO navigation name matches,
        /// then the entity type from the activation info named after the descriptor's EntityName.
        /// Example: 'customerName' matching PropertyName 'CustomerName' with EntityPropertyName
        /// 'CUST_NAME' returns the entity's CUST_NAME property.
        /// </summary>
        public static PropertyInfo GetEntityProperty(Type dtoType, string dtoPropertyName)
        {
            if (string.IsNullOrEmpty(dtoPropertyName)) throw new ArgumentNullException("dtoPropertyName");
            if (null == dtoType) throw new ArgumentNullException("dtoType");

            var dtoTypeName = dtoType.Name;
            var dtoDescriptor = FrameworkServices.DescriptorProvider.ReadDTODescriptor(dtoTypeName);
            if (null == dtoDescriptor)
            {
                if (Logger.IsWarnEnabled()) Logger.Warn("GetEntityProperty: DTO '{0}' not found in metadata", dtoTypeName);
                return TryMapEntityPropertyWithAutomapper(dtoType, dtoPropertyName);
            }

            string entityPropertyName = null;

            // SingleOrDefault throws InvalidOperationException if two descriptors match the name
            // ignoring case.
            var propertyDescriptor = dtoDescriptor.Properties.SingleOrDefault(pd => string.Equals(dtoPropertyName, pd.PropertyName, StringComparison.OrdinalIgnoreCase));
            if (null == propertyDescriptor)
            {
                var relationDescriptor = dtoDescriptor.Relations.SingleOrDefault(pd => string.Equals(dtoPropertyName, pd.DTOPrincipalNavigationPropertyName, StringComparison.OrdinalIgnoreCase));
                if (null != relationDescriptor)
                {
                    entityPropertyName = relationDescriptor.EntityPrincipalNavigationPropertyName;
                }
            }
            else entityPropertyName = propertyDescriptor.EntityPropertyName;

            // Both an unmatched name and a matched entry without an entity name fall back to
            // AutoMapper.
            if (string.IsNullOrEmpty(entityPropertyName))
            {
                return TryMapEntityPropertyWithAutomapper(dtoType, dtoPropertyName);
            }

            var entityDescriptor = dtoDescriptor.Entity;
            var activationInfos = entityDescriptor.RetriveActivationInfoServer();
            // First throws when no activation info has a ClassName equal to the entity name,
            // compared case-sensitively.
            var activationInfo = activationInfos.First(ai => string.Equals(ai.ClassName, entityDescriptor.EntityName));

            var entityType = activationInfo.ResolveType();
            // Non-public entity properties are found too; an absent one yields null, not an
            // exception.
            var entityProperty = entityType.GetProperty(entityPropertyName, BindingFlags.Public | BindingFlags.Instance | BindingFlags.NonPublic);
            if (entityProperty != null) return entityProperty;

            if (Logger.IsDebugEnabled()) Logger.Debug("GetEntityProperty: property in DTO '{0}' for DTO property '{1}' not found", dtoTypeName, dtoPropertyName);
            return null;
        }

        public static PropertyInfo GetDTOProperty<TDTO>(string entityPropertyName)
            where TDTO : class, IDTO
        {
            return GetDTOProperty(typeof(TDTO), entityPropertyName);
        }

        /// <summary>
        /// Reverse of GetEntityProperty: matches EntityPropertyName or the relation's entity
        /// navigation name ignoring case, then looks the resulting name up on dtoType itself,
        /// without resolving any entity type.
        /// </summary>
        public static PropertyInfo GetDTOProperty(Type dtoType, string entityPropertyName)
        {
            if (string.IsNullOrEmpty(entityPropertyName)) throw new ArgumentNullException("entityPropertyName");
            if (null == dtoType) throw new ArgumentNullException("dtoType");

            var dtoTypeName = dtoType.Name;
            var dtoDescriptor = FrameworkServices.DescriptorProvider.ReadDTODescriptor(dtoTypeName);
            if (null == dtoDescriptor)
            {
                if (Logger.IsWarnEnabled()) Logger.Warn("GetDTOProperty: DTO '{0}' not found in metadata", dtoTypeName);
                return TryMapDTOPropertyWithAutomapper(dtoType, entityPropertyName);
            }

            string dtoPropertyName = null;

            var propertyDescriptor = dtoDescriptor.Properties.SingleOrDefault(pd => string.Equals(entityPropertyName, pd.EntityPropertyName, StringComparison.OrdinalIgnoreCase));
            if (null == propertyDescriptor)
            {
                var relationDescriptor = dtoDescriptor.Relations.SingleOrDefault(pd => string.Equals(entityPropertyName, pd.EntityPrincipalNavigationPropertyName, StringComparison.OrdinalIgnoreCase));
                if (null != relationDescriptor)
                {
                    dtoPropertyName = relationDescriptor.DTOPrincipalNavigationPropertyName;
                }
            }
            else dtoPropertyName = propertyDescriptor.PropertyName;

            if (string.IsNullOrEmpty(dtoPropertyName))
            {
                return TryMapDTOPropertyWithAutomapper(dtoType, entityPropertyName);
            }

            // Unlike the descriptor match, this lookup is case-sensitive, and GetProperty throws
            // AmbiguousMatchException if several properties carry the name.
            var dtoProperty = dtoType.GetProperty(dtoPropertyName, BindingFlags.Public | BindingFlags.Instance | BindingFlags.NonPublic);
            if (null != dtoProperty) return dtoProperty;

            if (Logger.IsDebugEnabled()) Logger.Debug("GetDTOProperty: property in DTO '{0}' for entity property '{1}' not found", dtoTypeName, entityPropertyName);
            return null;
        }

        /// <summary>
        /// Scans AutoMapper type maps whose destination is dtoType and returns the source member of
        /// the first property map whose destination name matches ignoring case. It returns at that
        /// first match even if the source member is not a property, when the as cast yields null,
        /// so later type maps are not searched.
        /// </summary>
        private static PropertyInfo TryMapEntityPropertyWithAutomapper(Type dtoType, string dtoPropertyName)
        {
            var typeMaps = Mapper.Configuration.GetAllTypeMaps().Where(map => map.DestinationType == dtoType);
            foreach (var typeMap in typeMaps)
            {
                var propertyMaps = typeMap.PropertyMaps;
                foreach (var propertyMap in propertyMaps)
                {
                    var destinationProperty = propertyMap.DestinationMember;

                    if (!string.Equals(destinationProperty.Name, dtoPropertyName, StringComparison.OrdinalIgnoreCase)) continue;

                    return propertyMap.SourceMember as PropertyInfo;
                }
            }

            if (Logger.IsDebugEnabled()) Logger.Debug("Entity property not found for entity property '{0}'", dtoPropertyName);
            return null;
        }

        /// <summary>
        /// Same scan in the other direction: compares source member names with the entity name
        /// ignoring case and returns the destination member as a PropertyInfo.
        /// </summary>
        private static PropertyInfo TryMapDTOPropertyWithAutomapper(Type dtoType, string entityPropertyName)
        {
            var typeMaps = Mapper.Configuration.GetAllTypeMaps().Where(map => map.DestinationType == dtoType);
            foreach (var typeMap in typeMaps)
            {
                var propertyMaps = typeMap.PropertyMaps;
                foreach (var propertyMap in propertyMaps)
                {
                    var sourceProperty = propertyMap.SourceMember;
                    // A property map with no source member has no name to compare.
                    if (sourceProperty == null) continue;

                    if (!string.Equals(sourceProperty.Name, entityPropertyName, StringComparison.OrdinalIgnoreCase)) continue;

                    return propertyMap.DestinationMember as PropertyInfo;
                }
            }

            if (Logger.IsDebugEnabled()) Logger.Debug("DTO property not found for entity property '{0}'", entityPropertyName);
            return null;
        }

        /// <summary>
        /// A DTO of another type is logged and rejected with BadRequestException naming both types;
        /// the Debug.Assert runs only in debug builds, so callers must pass a non-null DTO.
        /// </summary>
        public static TDTO GetValidDTO<TDTO>(BaseDTOParams @params)
            where TDTO : class, IDTO, new()
        {
            Debug.Assert(@params.DTO != null, "params.DTO != null");

            var dto = @params.DTO as TDTO;
            if (null != dto) return dto;

            string err = string.Format("Expected '{0}' but was '{1}", typeof(TDTO).Name, @params.DTO.GetType().Name);
            if (Logger.IsErrorEnabled()) Logger.Error(err);
            throw new BadRequestException(err);
        }
    }
}
