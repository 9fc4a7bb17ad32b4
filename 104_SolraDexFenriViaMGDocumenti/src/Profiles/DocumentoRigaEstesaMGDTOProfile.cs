/*
 * Maps DocumentoCorpoEstesoMG to DocumentoRigaEstesaMGDTO and back with AutoMapper. The type names
 * differ, but members are paired by matching name.
 */
using AutoMapper;
using SolraDex.AlyCE.Services.Common.Profiles;
using SolraDex.FenriVia.MG_Documenti.DTO;
using SolraDex.Alyante.MG_Documenti;
using SolraDex.AlyCE.DomainModel;


namespace SolraDex.FenriVia.MG_Documenti.Profiles
{
  public class DocumentoRigaEstesaMGDTOProfile: BaseProfile
  {

    public DocumentoRigaEstesaMGDTOProfile()
    {

      // BeforeMap and AfterMap come after ReverseMap, so they hook only the DTO-to-entity copy.
      // Entity-to-DTO mapping runs without them.
      CreateMap<DocumentoCorpoEstesoMG, DocumentoRigaEstesaMGDTO>()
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
