/*
 * Registers a two-way AutoMapper map between DocumentoDatiAccompagnamentoMG and its DTO. Only the
 * DTO-to-entity direction marks the entity as being in mapping while members are copied.
 */
using AutoMapper;
using SolraDex.AlyCE.Services.Common.Profiles;
using SolraDex.FenriVia.MG_Documenti.DTO;
using SolraDex.Alyante.MG_Documenti;
using SolraDex.AlyCE.DomainModel;


namespace SolraDex.FenriVia.MG_Documenti.Profiles
{
  public class DocumentoDatiAccompagnamentoMGDTOProfile: BaseProfile
  {

    public DocumentoDatiAccompagnamentoMGDTOProfile()
    {

      CreateMap<DocumentoDatiAccompagnamentoMG, DocumentoDatiAccompagnamentoMGDTO>()
            .ReverseMap()
            .BeforeMap((dto, entity) =>
            {
                (entity as IEntityWithMappingCapabilities).IsInMapping = true;
            })
            .AfterMap((dto, entity) =>
            {
              (entity as IEntityWithMappingCapabilities).IsInMapping = false;
              // The flag is cleared before this call, so UpdateExternalRelations runs on an entity
              // that is no longer marked as in mapping.
              UpdateExternalRelations(dto, entity);
            });

    }

  }
}
