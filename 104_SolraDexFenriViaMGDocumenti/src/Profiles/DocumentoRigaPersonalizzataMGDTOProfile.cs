/*
 * Maps DocumentoCorpoPersonalizzatoMG to DocumentoRigaPersonalizzataMGDTO and back by member name,
 * with no explicit member rules.
 */
namespace SolraDex.FenriVia.MG_Documenti.Profiles
{
    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.Services.Common.DTO;
    using SolraDex.AlyCE.Services.Common.Profiles;
    using SolraDex.Alyante.MG_Documenti;
    using SolraDex.FenriVia.MG_Documenti.DTO;

    public class DocumentoRigaPersonalizzataMGDTOProfile : BaseProfile
    {
        public DocumentoRigaPersonalizzataMGDTOProfile()
        {
            // BeforeMap and AfterMap follow ReverseMap, so they wrap only DTO-to-entity copies:
            // IsInMapping is true while members are written and false afterwards, and then
            // external relations are updated.
            CreateMap<DocumentoCorpoPersonalizzatoMG, DocumentoRigaPersonalizzataMGDTO>()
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
