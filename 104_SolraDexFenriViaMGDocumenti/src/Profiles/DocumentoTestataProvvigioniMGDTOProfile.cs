/*
 * Connects the DocumentoTestataProvvigioniMG header entity with its DTO both ways. On the
 * DTO-to-entity pass, the entity's IsInMapping flag is held true while AutoMapper copies members.
 * The flag is then lowered before external relations are refreshed.
 */
using AutoMapper;
using SolraDex.FenriVia.MG_Documenti.DTO;
using SolraDex.AlyCE.Services.Common.Profiles;
using SolraDex.AlyCE.DomainModel;
using SolraDex.Alyante.MG_Documenti;

namespace SolraDex.FenriVia.MG_Documenti.Profiles
{
    /// <summary>
    /// Profilo di mapping personalizzato per DocumentoTestataProvvigioniMG.
    /// </summary>
    public class DocumentoTestataProvvigioniMGDTOProfile : BaseProfile
    {
        
        /// <summary>
        /// Costruttore del profilo di mapping.
        /// </summary>
        public DocumentoTestataProvvigioniMGDTOProfile()
        {
            // These hooks are chained after ReverseMap, so they apply only to the DTO-to-entity
            // map. The entity must implement IEntityWithMappingCapabilities, or the cast throws.
            this.CreateMap<DocumentoTestataProvvigioniMG, DocumentoTestataProvvigioniMGDTO>().ReverseMap().BeforeMap((dto, entity) =>
            {
                ((IEntityWithMappingCapabilities)entity).IsInMapping = true;
            }).AfterMap((dto, entity) =>
            {
                ((IEntityWithMappingCapabilities)entity).IsInMapping = false;
                // This base-profile update runs only after the flag is set back to false.
                this.UpdateExternalRelations(dto, entity);
            });
        }
    }
}
