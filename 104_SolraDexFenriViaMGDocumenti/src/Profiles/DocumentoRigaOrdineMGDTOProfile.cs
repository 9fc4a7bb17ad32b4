/*
 * Maps DocumentoCorpoOrdineMG entities to DocumentoRigaOrdineMGDTO and back by matching member
 * names. In the DTO-to-entity direction the entity must implement IEntityWithMappingCapabilities,
 * or the cast in each hook throws InvalidCastException.
 */
namespace SolraDex.FenriVia.MG_Documenti.Profiles
{
    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.Services.Common.DTO;
    using SolraDex.AlyCE.Services.Common.Profiles;
    using SolraDex.Alyante.MG_Documenti;
    using SolraDex.FenriVia.MG_Documenti.DTO;

    public class DocumentoRigaOrdineMGDTOProfile : BaseProfile
    {
        public DocumentoRigaOrdineMGDTOProfile()
        {
            CreateMap<DocumentoCorpoOrdineMG, DocumentoRigaOrdineMGDTO>()
                .ReverseMap()
                .BeforeMap((dto, entity) =>
                {
                    ((IEntityWithMappingCapabilities)entity).IsInMapping = true;
                })
                .AfterMap((dto, entity) =>
                {
                    ((IEntityWithMappingCapabilities)entity).IsInMapping = false;
                    // Relations are updated only after all members are copied and the flag is
                    // reset.
                    UpdateExternalRelations(dto, entity);
                });
        }
    }
}
