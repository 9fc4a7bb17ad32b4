/*
 * Registers the AutoMapper map between DocumentoTestataPersonalizzataMG and its DTO, in both
 * directions. The reverse map brackets the copy with the entity's mapping flag.
 */
using SolraDex.Alyante.MG_Documenti;
using SolraDex.FenriVia.MG_Documenti.DTO;
using AutoMapper;
using SolraDex.AlyCE.Services.Common.Profiles;
using SolraDex.AlyCE.DomainModel;


namespace SolraDex.FenriVia.MG_Documenti.Profiles
{
  public class DocumentoTestataPersonalizzataMGDTOProfile: BaseProfile
  {

    public DocumentoTestataPersonalizzataMGDTOProfile()
    {

      // ReverseMap switches the fluent chain to the DTO-to-entity map, so the following hooks
      // receive the DTO first and the entity second.
      CreateMap<DocumentoTestataPersonalizzataMG, DocumentoTestataPersonalizzataMGDTO>()
            .ReverseMap()
            .BeforeMap((dto, entity) =>
            {
                (entity as IEntityWithMappingCapabilities).IsInMapping = true;
            })
            .AfterMap((dto, entity) =>
            {
              (entity as IEntityWithMappingCapabilities).IsInMapping = false;
              UpdateExternalRelations(dto, entity);
            });

    }

  }
}
