/*
 * Configures two-way AutoMapper conversion between DocumentoCorpoLottoMG and
 * DocumentoRigaLottoMGDTO. Each DTO-to-entity copy is wrapped in the IsInMapping flag and ends
 * with UpdateExternalRelations.
 */
using AutoMapper;
using SolraDex.AlyCE.Services.Common.Profiles;
using SolraDex.FenriVia.MG_Documenti.DTO;
using SolraDex.Alyante.MG_Documenti;
using SolraDex.AlyCE.DomainModel;


namespace SolraDex.FenriVia.MG_Documenti.Profiles
{
  public class DocumentoRigaLottoMGDTOProfile: BaseProfile
  {

    public DocumentoRigaLottoMGDTOProfile()
    {

      CreateMap<DocumentoCorpoLottoMG, DocumentoRigaLottoMGDTO>()
            .ReverseMap()
            .BeforeMap((dto, entity) =>
            {
                (entity as IEntityWithMappingCapabilities).IsInMapping = true;
            })
            .AfterMap((dto, entity) =>
            {
              (entity as IEntityWithMappingCapabilities).IsInMapping = false;
              // Both hooks require the destination to implement IEntityWithMappingCapabilities;
              // otherwise the as cast yields null and setting the flag throws.
              UpdateExternalRelations(dto, entity);
            });

    }

  }
}
