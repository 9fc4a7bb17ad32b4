/*
 * Registers AutoMapper maps in both directions between AnagraficaLottoMG and AnagraficaLottoMGDTO.
 * When a DTO is copied onto an entity, the entity is flagged as in mapping for the whole copy.
 */
using AutoMapper;
using SolraDex.AlyCE.Services.Common.Profiles;
using SolraDex.Alyante.MG_TabelleModulo;
using SolraDex.FenriVia.MG_TabelleModulo.DTO;

namespace SolraDex.FenriVia.MG_TabelleModulo.Profiles
{
    public class AnagraficaLottoMGDTOProfile: BaseProfile
    {
        public AnagraficaLottoMGDTOProfile()
        {
            // BeforeMap and AfterMap are chained after ReverseMap, so they apply only to the
            // DTO-to-entity map. If the target entity does not implement
            // IEntityWithMappingCapabilities, the cast throws InvalidCastException.
            CreateMap<AnagraficaLottoMG, AnagraficaLottoMGDTO>()
                .ReverseMap()
                .BeforeMap((dto, entity) => ((SolraDex.AlyCE.DomainModel.IEntityWithMappingCapabilities)entity).IsInMapping = true)
                .AfterMap((dto, entity) =>
                {
                    ((SolraDex.AlyCE.DomainModel.IEntityWithMappingCapabilities)entity).IsInMapping = false;
                    // This runs after IsInMapping has been reset to false, so the relation update
                    // sees an entity that is no longer in mapping mode.
                    UpdateExternalRelations(dto, entity);
                });
        }
    }
}
