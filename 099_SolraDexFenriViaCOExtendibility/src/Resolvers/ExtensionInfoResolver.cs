/*
 * Maps an entity's extended attributes onto its DTO's ExtensionInfo. It wraps the entity's
 * extension as the source, creates the target ExtensionInfo when absent, and selects the extension
 * descriptor. It then runs the base class's property, internal and external updates with
 * entityToDTO set to false, so related entities are turned into DTOs.
 */
namespace SolraDex.FenriVia.CO_Extendibility.Resolvers
{
    using System;

    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.MetaData.Descriptors;
    using SolraDex.AlyCE.Services.Common.DTO;

    using AutoMapper;

    using SolraDex.AlyCE.Services.Common;

    /// <summary>
    /// Mappa i valori estesi da DTO a entity e viceversa 
    /// </summary>
    public sealed class ExtensionInfoResolver : BaseAttributiEstesiResolver, IValueResolver<BaseEntity, BaseDTO, ExtensionInfo>
    {
        #region IValueResolver<BaseEntity, BaseDTO, ExtensionInfo> implementation

        public ExtensionInfo Resolve(BaseEntity entity, BaseDTO dto, ExtensionInfo destMember, ResolutionContext context)
        {
            // validazioni
            if (entity == null)
            {
                throw new ArgumentNullException("entity");
            }

            if (dto == null)
            {
                throw new ArgumentNullException("dto");
            }

            if (context == null)
            {
                throw new ArgumentNullException("context");
            }

            // source
            var srcExtension = GetExtension(entity);

            // NB: caso relation uno a molti di solito viene passato da runtime come ?!?
            if (srcExtension == null)
            {
                // An entity without ExtensionInfo leaves the DTO member as it was, which may be
                // null.
                return destMember;
            }

            // target
            if (destMember == null)
            {
                // Created here so the DTO always receives an object when the entity has extended
                // attributes.
                destMember = new ExtensionInfo();
            }

            var dstExtension = GetExtension(destMember);
            // The descriptor comes from the entity, so the same property list is used as in the
            // DTO-to-entity direction.
            var entityDescriptor = GetAttributiEstesiEntityDescriptor(entity);

            UpdateProperties(entityDescriptor, srcExtension, dstExtension);
            UpdateInternals(entityDescriptor, srcExtension, dstExtension);
            UpdateExternals(entityDescriptor, srcExtension, dstExtension, entity, false);

            return destMember;
        }

        #endregion
    }
}
