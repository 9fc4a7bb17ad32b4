/*
 * Registers the mapping between AnagraficaDocumentoDittaMG and its DTO in both directions by
 * member name. The hooks below attach only to the DTO-to-entity map that ReverseMap creates.
 */
namespace SolraDex.FenriVia.MG_Documenti.Profiles
{
    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.Services.Common.DTO;
    using SolraDex.AlyCE.Services.Common.Profiles;
    using SolraDex.Alyante.MG_Documenti;
    using SolraDex.FenriVia.MG_Documenti.DTO;

    public class AnagraficaDocumentoDittaMGDTOProfile : BaseProfile
    {
        public AnagraficaDocumentoDittaMGDTOProfile()
        {
            CreateMap<AnagraficaDocumentoDittaMG, AnagraficaDocumentoDittaMGDTO>()
                .ReverseMap()
                .BeforeMap((dto, entity) =>
                {
                    ((IEntityWithMappingCapabilities)entity).IsInMapping = true;
                })
                .AfterMap((dto, entity) =>
                {
                    ((IEntityWithMappingCapabilities)entity).IsInMapping = false;
                    // The flag is cleared first, so UpdateExternalRelations runs with the entity
                    // no longer marked as in mapping.
                    UpdateExternalRelations(dto, entity);
                });
        }
    }
}
