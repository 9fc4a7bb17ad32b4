/*
 * Builds a two-way AutoMapper map between DocumentoCorpoCOINMG and its row DTO. Only the
 * DTO-to-entity direction gets hooks, which flag the entity while its members are copied.
 */
using AutoMapper;
using SolraDex.FenriVia.MG_Documenti.DTO;
using SolraDex.AlyCE.Services.Common.Profiles;
using SolraDex.AlyCE.DomainModel;
using SolraDex.Alyante.MG_Documenti;

namespace SolraDex.FenriVia.MG_Documenti.Profiles
{
    /// <summary>
    /// Profilo di mapping personalizzato per DocumentoRigaCOINMG.
    /// </summary>
    public class DocumentoRigaCOINMGDTOProfile : BaseProfile
    {
        
        /// <summary>
        /// Costruttore del profilo di mapping.
        /// </summary>
        public DocumentoRigaCOINMGDTOProfile()
        {
            // The hooks come after ReverseMap, so they run only on DTO-to-entity mapping. The cast
            // throws if the entity lacks IEntityWithMappingCapabilities.
            this.CreateMap<DocumentoCorpoCOINMG, DocumentoRigaCOINMGDTO>().ReverseMap().BeforeMap((dto, entity) =>
            {
                ((IEntityWithMappingCapabilities)entity).IsInMapping = true;
            }).AfterMap((dto, entity) =>
            {
                ((IEntityWithMappingCapabilities)entity).IsInMapping = false;
                // The flag is already cleared when this base-profile call runs.
                this.UpdateExternalRelations(dto, entity);
            });
        }
    }
}
