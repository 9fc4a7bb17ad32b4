/*
 * Registers AutoMapper maps in both directions between CliForCIGCUPMG and CliForCIGCUPMGDTO. When
 * a DTO is copied onto an entity, the entity is flagged as in mapping for the whole copy.
 */
using AutoMapper;
using SolraDex.AlyCE.Services.Common.Profiles;
using SolraDex.Alyante.MG_TabelleModulo;
using SolraDex.FenriVia.MG_TabelleModulo.DTO;

namespace SolraDex.FenriVia.MG_TabelleModulo.Profiles
{
    public class CliForCIGCUPMGDTOProfile: BaseProfile
    {
        public CliForCIGCUPMGDTOProfile()
        {
            // BeforeMap and AfterMap are chained after ReverseMap, so only the DTO-to-entity map
            // sets and clears IsInMapping. If the entity lacks IEntityWithMappingCapabilities, the
            // cast throws InvalidCastException.
            CreateMap<CliForCIGCUPMG, CliForCIGCUPMGDTO>()
                .ReverseMap()
                .BeforeMap((dto, entity) => ((SolraDex.AlyCE.DomainModel.IEntityWithMappingCapabilities)entity).IsInMapping = true)
                .AfterMap((dto, entity) =>
                {
                    ((SolraDex.AlyCE.DomainModel.IEntityWithMappingCapabilities)entity).IsInMapping = false;
                    // This runs after IsInMapping has returned to false, so the relation update
                    // sees the entity outside mapping mode.
                    UpdateExternalRelations(dto, entity);
                });
        }
    }
}
