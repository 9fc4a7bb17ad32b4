/*
 * Maps DocumentoCorpoRiferimentoMG entities to DocumentoRigaRiferimentoMGDTO and back by member
 * name. Entity-to-DTO mapping has no hooks. DTO-to-entity mapping sets IsInMapping on the target
 * entity for the member copy, clears it, then calls UpdateExternalRelations with the same DTO and
 * entity.
 */
namespace SolraDex.FenriVia.MG_Documenti.Profiles
{
    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.Services.Common.DTO;
    using SolraDex.AlyCE.Services.Common.Profiles;
    using SolraDex.Alyante.MG_Documenti;
    using SolraDex.FenriVia.MG_Documenti.DTO;

    public class DocumentoRigaRiferimentoMGDTOProfile : BaseProfile
    {
        public DocumentoRigaRiferimentoMGDTOProfile()
        {
            CreateMap<DocumentoCorpoRiferimentoMG, DocumentoRigaRiferimentoMGDTO>()
                .ReverseMap()
                .BeforeMap((dto, entity) =>
                {
                    ((IEntityWithMappingCapabilities)entity).IsInMapping = true;
                })
                .AfterMap((dto, entity) =>
                {
                    ((IEntityWithMappingCapabilities)entity).IsInMapping = false;
                    UpdateExternalRelations(dto, entity);
                });
        }
    }
}
