/*
 * Defines the two-way AutoMapper map for DocumentoTestataEstesaMG and its DTO. Writing a DTO back
 * into an entity toggles IsInMapping around the copy.
 */
using AutoMapper;
using SolraDex.AlyCE.Services.Common.Profiles;
using SolraDex.FenriVia.MG_Documenti.DTO;
using SolraDex.Alyante.MG_Documenti;
using SolraDex.AlyCE.DomainModel;


namespace SolraDex.FenriVia.MG_Documenti.Profiles
{
  public class DocumentoTestataEstesaMGDTOProfile: BaseProfile
  {

    public DocumentoTestataEstesaMGDTOProfile()
    {

      CreateMap<DocumentoTestataEstesaMG, DocumentoTestataEstesaMGDTO>()
            .ReverseMap()
            .BeforeMap((dto, entity) =>
            {
                (entity as IEntityWithMappingCapabilities).IsInMapping = true;
            })
            .AfterMap((dto, entity) =>
            {
              (entity as IEntityWithMappingCapabilities).IsInMapping = false;
              // IsInMapping is true only between BeforeMap and AfterMap, that is, during the
              // member copy itself. Relations are updated after it turns false again.
              UpdateExternalRelations(dto, entity);
            });

    }

  }
}
