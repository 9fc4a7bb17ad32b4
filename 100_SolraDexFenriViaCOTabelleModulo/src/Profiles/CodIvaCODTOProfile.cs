/*
 * Sets up a two-way AutoMapper map between CodIvaCO and CodIvaCODTO, with CodiceIva renamed to
 * Codice. The reverse map sets IsInMapping before copying, then clears it and calls
 * UpdateExternalRelations.
 */
using SolraDex.FenriVia.CO_TabelleModulo.DTO;
using SolraDex.Alyante.CO_TabelleModulo;
using SolraDex.AlyCE.Services.Common.Profiles;
using AutoMapper;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.DomainModel;

namespace SolraDex.FenriVia.CO_TabelleModulo.Profiles {
  public class CodIvaCODTOProfile: BaseProfile	{

    public CodIvaCODTOProfile() {
      this.CreateMap<CodIvaCO, CodIvaCODTO>()
        .ForMember(dto => dto.Codice, expr=>expr.MapFrom(entity => entity.CodiceIva))
        .ReverseMap()
        .BeforeMap((dto, entity) => ((IEntityWithMappingCapabilities)entity).IsInMapping = true)
        .ForMember(entity => entity.CodiceIva, expr => expr.MapFrom(dto => dto.Codice))
        .AfterMap(
          (dto, entity) => {
            ((IEntityWithMappingCapabilities)entity).IsInMapping = false;
            // Runs only after IsInMapping is reset to false on the entity.
            this.UpdateExternalRelations(dto, entity);
        });
    }

  }

}
