/*
 * Provides the AutoMapper profile for DocumentoTestataProgettiMG and its DTO. The entity is
 * flagged as in mapping while DTO values are written into it.
 */
using AutoMapper;
using SolraDex.AlyCE.Services.Common.Profiles;
using SolraDex.FenriVia.MG_Documenti.DTO;
using SolraDex.Alyante.MG_Documenti;
using SolraDex.AlyCE.DomainModel;


namespace SolraDex.FenriVia.MG_Documenti.Profiles
{
  public class DocumentoTestataProgettiMGDTOProfile: BaseProfile
  {

    public DocumentoTestataProgettiMGDTOProfile()
    {

      CreateMap<DocumentoTestataProgettiMG, DocumentoTestataProgettiMGDTO>()
            .ReverseMap()
            .BeforeMap((dto, entity) =>
            {
                (entity as IEntityWithMappingCapabilities).IsInMapping = true;
            })
            .AfterMap((dto, entity) =>
            {
              (entity as IEntityWithMappingCapabilities).IsInMapping = false;
              // The step order is: clear the flag, then update external relations. Swapping the
              // two would run the update while the entity still reports it is in mapping.
              UpdateExternalRelations(dto, entity);
            });

    }

  }
}
