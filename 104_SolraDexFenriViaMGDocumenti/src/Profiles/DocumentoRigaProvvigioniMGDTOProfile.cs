/*
 * Registers entity/DTO conversion for DocumentoCorpoProvvigioniMG rows in both directions. When a
 * DTO is mapped onto the entity, the entity is flagged as in mapping during the copy, and then the
 * base profile's relation update runs.
 */
using AutoMapper;
using SolraDex.FenriVia.MG_Documenti.DTO;
using SolraDex.AlyCE.Services.Common.Profiles;
using SolraDex.AlyCE.DomainModel;
using SolraDex.Alyante.MG_Documenti;

namespace SolraDex.FenriVia.MG_Documenti.Profiles
{
    /// <summary>
    /// Profilo di mapping personalizzato per DocumentoRigaProvvigioniMG.
    /// </summary>
    public class DocumentoRigaProvvigioniMGDTOProfile : BaseProfile
    {
        
        /// <summary>
        /// Costruttore del profilo di mapping.
        /// </summary>
        public DocumentoRigaProvvigioniMGDTOProfile()
        {
            // BeforeMap and AfterMap attach to the reversed map, so reading entity to DTO runs no
            // hooks. The entity must implement IEntityWithMappingCapabilities.
            this.CreateMap<DocumentoCorpoProvvigioniMG, DocumentoRigaProvvigioniMGDTO>().ReverseMap().BeforeMap((dto, entity) =>
            {
                ((IEntityWithMappingCapabilities)entity).IsInMapping = true;
            }).AfterMap((dto, entity) =>
            {
                ((IEntityWithMappingCapabilities)entity).IsInMapping = false;
                // This runs after IsInMapping is reset to false.
                this.UpdateExternalRelations(dto, entity);
            });
        }
    }
}
