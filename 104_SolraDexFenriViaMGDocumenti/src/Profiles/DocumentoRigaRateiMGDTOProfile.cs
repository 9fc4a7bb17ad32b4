/*
 * Maps DocumentoCorpoRateiMG to its row DTO and back. While a DTO populates the entity, the
 * entity's IsInMapping is true. Afterwards the flag drops and external relations are updated.
 */
using AutoMapper;
using SolraDex.FenriVia.MG_Documenti.DTO;
using SolraDex.AlyCE.Services.Common.Profiles;
using SolraDex.AlyCE.DomainModel;
using SolraDex.Alyante.MG_Documenti;

namespace SolraDex.FenriVia.MG_Documenti.Profiles
{
    /// <summary>
    /// Profilo di mapping personalizzato per DocumentoRigaRateiMG.
    /// </summary>
    public class DocumentoRigaRateiMGDTOProfile : BaseProfile
    {
        
        /// <summary>
        /// Costruttore del profilo di mapping.
        /// </summary>
        public DocumentoRigaRateiMGDTOProfile()
        {
            // Both hooks belong to the DTO-to-entity map produced by ReverseMap. Their cast
            // requires the entity to implement IEntityWithMappingCapabilities.
            this.CreateMap<DocumentoCorpoRateiMG, DocumentoRigaRateiMGDTO>().ReverseMap().BeforeMap((dto, entity) =>
            {
                ((IEntityWithMappingCapabilities)entity).IsInMapping = true;
            }).AfterMap((dto, entity) =>
            {
                ((IEntityWithMappingCapabilities)entity).IsInMapping = false;
                // The flag was reset just before this, so it is false during this call.
                this.UpdateExternalRelations(dto, entity);
            });
        }
    }
}
