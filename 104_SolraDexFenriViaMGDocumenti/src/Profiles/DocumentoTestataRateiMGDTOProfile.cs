/*
 * Declares the AutoMapper profile linking DocumentoTestataRateiMG with DocumentoTestataRateiMGDTO
 * both ways. Hooks apply only when an entity is filled from a DTO.
 */
using AutoMapper;
using SolraDex.AlyCE.Services.Common.Profiles;
using SolraDex.FenriVia.MG_Documenti.DTO;
using SolraDex.Alyante.MG_Documenti;
using SolraDex.AlyCE.DomainModel;


namespace SolraDex.FenriVia.MG_Documenti.Profiles
{
  public class DocumentoTestataRateiMGDTOProfile: BaseProfile
  {

    public DocumentoTestataRateiMGDTOProfile()
    {

      // The entity-to-DTO map is declared first, with no hooks of its own. Its inverse, created by
      // ReverseMap, carries the BeforeMap and AfterMap below.
      CreateMap<DocumentoTestataRateiMG, DocumentoTestataRateiMGDTO>()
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
