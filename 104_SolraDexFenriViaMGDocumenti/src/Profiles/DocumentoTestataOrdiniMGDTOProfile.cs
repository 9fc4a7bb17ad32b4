/*
 * Maps DocumentoTestataOrdiniMG to DocumentoTestataOrdiniMGDTO and back by member name.
 */
namespace SolraDex.FenriVia.MG_Documenti.Profiles
{
    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.Services.Common.DTO;
    using SolraDex.AlyCE.Services.Common.Profiles;
    using SolraDex.Alyante.MG_Documenti;
    using SolraDex.FenriVia.MG_Documenti.DTO;

    public class DocumentoTestataOrdiniMGDTOProfile : BaseProfile
    {
        public DocumentoTestataOrdiniMGDTOProfile()
        {
            // The hooks are chained after ReverseMap, so reading an entity into a DTO leaves the
            // flag untouched. Writing a DTO into an entity brackets the copy with IsInMapping set
            // to true and then false.
            CreateMap<DocumentoTestataOrdiniMG, DocumentoTestataOrdiniMGDTO>()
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
