/*
 * Maps HeadingReferenceDocumentMG to HeadingReferenceDocumentMGDTO and back, the same DTO the
 * manager and metadata controller are typed on. The entity is flagged as in mapping during reverse
 * copies.
 */
using AutoMapper;
using SolraDex.AlyCE.Services.Common.Profiles;
using SolraDex.FenriVia.MG_Documenti.DTO;
using SolraDex.Alyante.MG_Documenti;
using SolraDex.AlyCE.DomainModel;


namespace SolraDex.FenriVia.MG_Documenti.Profiles
{
  public class HeadingReferenceDocumentMGDTOProfile: BaseProfile
  {

    public HeadingReferenceDocumentMGDTOProfile()
    {

      CreateMap<HeadingReferenceDocumentMG, HeadingReferenceDocumentMGDTO>()
            .ReverseMap()
            .BeforeMap((dto, entity) =>
            {
                (entity as IEntityWithMappingCapabilities).IsInMapping = true;
            })
            .AfterMap((dto, entity) =>
            {
              (entity as IEntityWithMappingCapabilities).IsInMapping = false;
              // UpdateExternalRelations is inherited from BaseProfile and receives both the source
              // DTO and the updated entity after the flag is reset.
              UpdateExternalRelations(dto, entity);
            });

    }

  }
}
