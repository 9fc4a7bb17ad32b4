/*
 * Configures two-way mapping for the DocumentoTestataAgentiMG header entity and its DTO. Writing a
 * DTO into the entity brackets member copying with IsInMapping true, then false. After that, it
 * passes source and destination to UpdateExternalRelations.
 */
using AutoMapper;
using SolraDex.FenriVia.MG_Documenti.DTO;
using SolraDex.AlyCE.Services.Common.Profiles;
using SolraDex.AlyCE.DomainModel;
using SolraDex.Alyante.MG_Documenti;

namespace SolraDex.FenriVia.MG_Documenti.Profiles
{
    /// <summary>
    /// Profilo di mapping personalizzato per DocumentoTestataAgentiMG.
    /// </summary>
    public class DocumentoTestataAgentiMGDTOProfile : BaseProfile
    {
        
        /// <summary>
        /// Costruttore del profilo di mapping.
        /// </summary>
        public DocumentoTestataAgentiMGDTOProfile()
        {
            // Since ReverseMap precedes them, these hooks fire only when mapping DTO to entity.
            // The explicit cast fails on entities without the interface.
            this.CreateMap<DocumentoTestataAgentiMG, DocumentoTestataAgentiMGDTO>().ReverseMap().BeforeMap((dto, entity) =>
            {
                ((IEntityWithMappingCapabilities)entity).IsInMapping = true;
            }).AfterMap((dto, entity) =>
            {
                ((IEntityWithMappingCapabilities)entity).IsInMapping = false;
                // This call comes after the flag is cleared.
                this.UpdateExternalRelations(dto, entity);
            });
        }
    }
}
