/*
 * Turns a MessageList into serializable validation results, each tied where possible to the DTO
 * and DTO property the message concerns. Create sets the level flags and calls
 * TryAddEntityValidationInfo for each message. That method reads the root DTO's descriptor, uses
 * TryFindValidDTO to locate the descriptor for the message's entity, and asks
 * DTOUtils.GetDTOProperty to translate the entity property name. A step that finds nothing leaves
 * the DTO name or property name null instead of failing.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Linq;
using System.Runtime.Serialization;

using SolraDex.AlyCE.Common.Messages;
using SolraDex.AlyCE.MetaData.Descriptors.Services;
using SolraDex.AlyCE.Shared.Validation;
using SolraDex.AlyCE.Shared.Diagnostics;

namespace SolraDex.AlyCE.Services.Common.DTO
{
    [DataContract(Namespace="")]
    public class ValidateDTO : BaseDTO
    {
        /// <summary>
        /// Empty lists are rejected, so a ValidateDTO built here has at least one item, in message
        /// order. Warning sets IsWarning, Error sets IsError, and any other level leaves both flags
        /// false.
        /// </summary>
        public static ValidateDTO Create<TRootDTO>(MessageList list)
            where TRootDTO : class, IDTO
        {
            if (null == list) throw new ArgumentNullException("list");
            if (0 == list.Count) throw new ArgumentException("Expected a non-empty list", "list");

            IList<ValidationResultDTO> validationResultDtoList = new List<ValidationResultDTO>();
            foreach (BaseMessage m in list)
            {
                ValidationResultDTO validationResultItem = new ValidationResultDTO {Message = m.Description};

                switch (m.Level)
                {
                    case MessageLevel.Warning:
                        validationResultItem.IsWarning = true;
                        break;
                    case MessageLevel.Error:
                        validationResultItem.IsError = true;
                        break;
                }

                Type rootDTOType = typeof(TRootDTO);
                TryAddEntityValidationInfo(validationResultItem, m, rootDTOType);

                validationResultDtoList.Add(validationResultItem);
            }

            return new ValidateDTO {Items = validationResultDtoList.ToArray()};
        }

        /// <summary>
        /// Returns quietly at the first missing piece: root descriptor, entity code, matching
        /// descriptor or property code. Each message must implement IEntityValidationInfo, or the
        /// cast below throws InvalidCastException.
        /// </summary>
        private static void TryAddEntityValidationInfo(ValidationResultDTO item, BaseMessage message, Type dtoType)
        {
            if (null == item) throw new ArgumentNullException("item");
            if (null == message) throw new ArgumentNullException("message");
            if (null == dtoType) throw new ArgumentNullException("dtoType");

            var rootDTOType = dtoType.Name;
            var rootDTODescriptor = FrameworkServices.DescriptorProvider.ReadDTODescriptor(rootDTOType);
            if (null == rootDTODescriptor)
                return;

            var validationInfo = (IEntityValidationInfo)message;
            var entityName = validationInfo.EntityCode;
            if (string.IsNullOrEmpty(entityName))
                return;

            var entityDTODescriptor = TryFindValidDTO(rootDTODescriptor, entityName);
            if (null == entityDTODescriptor)
                return;

            // DTOName stays set even when the property name is never resolved.
            item.DTOName = entityDTODescriptor.DTOName;

            var propertyName = validationInfo.PropertyCode;
            if (string.IsNullOrEmpty(propertyName))
                return;

            const string FIASCO_REMEDIATION_ENTITYCODE = "AttributiEstesiValoriCO";
            // Messages with this entity code keep their property code verbatim as DTOPropertyName,
            // bypassing descriptor translation.
            if (string.Equals(FIASCO_REMEDIATION_ENTITYCODE, validationInfo.EntityCode))
            {
                item.DTOPropertyName = propertyName;
                return;
            }

            var classId = entityDTODescriptor.ActivationInfo;
            var entityDTOType = classId.ResolveType();
            Debug.Assert(entityDTOType != null, "relatedDTOType != null");
            // Resolves against the found DTO's own type, not the root type; a null result leaves
            // DTOPropertyName unset.
            var propertyInfo = DTOUtils.GetDTOProperty(entityDTOType, propertyName);
            if (propertyInfo != null)
                item.DTOPropertyName = propertyInfo.Name;
        }

        /// <summary>
        /// Depth-first search with case-sensitive names: the given descriptor first, then each
        /// related DTO before descending into it. Example: root A relates to B and C, and B relates
        /// to D; searching D checks A, then B, then B's relations, finding D before C is examined.
        /// </summary>
        private static IDTODescriptor TryFindValidDTO(IDTODescriptor descriptor, string entityName)
        {
            if (null == descriptor) throw new ArgumentNullException("descriptor");
            if (string.IsNullOrEmpty(entityName)) throw new ArgumentNullException("entityName");

            if (string.Equals(entityName, descriptor.EntityName))
                return descriptor;

            var relations = descriptor.Relations ?? new IDTORelationDescriptor[0];
            foreach (var r in relations)
            {
                var dto = r.RelatedDTO;
                if (string.Equals(entityName, dto.EntityName))
                    return r.RelatedDTO;
                var child = TryFindValidDTO(dto, entityName);
                if (null != child) return child;
            }
            return null;
        }

        public ValidateDTO()
        {
            Items = new ValidationResultDTO[0];
        }

        [DataMember]
        public ValidationResultDTO[] Items { get; set; }
    }
}
