/*
 * Sets up an AutoMapper profile pairing DocumentoCorpoProgettiMG with DocumentoRigaProgettiMGDTO
 * in both directions, with hooks on the DTO-to-entity side only.
 */
using AutoMapper;
using SolraDex.AlyCE.Services.Common.Profiles;
using SolraDex.FenriVia.MG_Documenti.DTO;
using SolraDex.Alyante.MG_Documenti;
using SolraDex.AlyCE.DomainModel;


namespace SolraDex.FenriVia.MG_Documenti.Profiles
{
  public class DocumentoRigaProgettiMGDTOProfile: BaseProfile
  {

    public DocumentoRigaProgettiMGDTOProfile()
    {

      // AutoMapper runs this constructor when the profile is added to a mapper configuration. From
      // then on, both maps and the two hooks are available.
      CreateMap<DocumentoCorpoProgettiMG, DocumentoRigaProgettiMGDTO>()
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
