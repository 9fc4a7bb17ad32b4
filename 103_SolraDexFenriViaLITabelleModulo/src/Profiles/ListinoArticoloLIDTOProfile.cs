/*
 * AutoMapper profile mapping ListinoArticoloLI to ListinoArticoloLIDTO and back. The DTO-to-entity
 * direction flags the entity as in mapping while properties are copied.
 */
using AutoMapper;
using SolraDex.Alyante.LI_TabelleModulo;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Services.Common.Profiles;
using SolraDex.FenriVia.LI_TabelleModulo.DTO;

namespace SolraDex.FenriVia.LI_TabelleModulo.Profiles
{
    public class ListinoArticoloLIDTOProfile : BaseProfile
    {
        public ListinoArticoloLIDTOProfile()
        {
            // BeforeMap and AfterMap follow ReverseMap, so they run only when a DTO is mapped onto
            // an entity.
            CreateMap<ListinoArticoloLI, ListinoArticoloLIDTO>()
                .ReverseMap()
                .BeforeMap((dto, entity) => ((IEntityWithMappingCapabilities)entity).IsInMapping = true)
                .AfterMap((dto, entity) =>
                {
                    ((IEntityWithMappingCapabilities)entity).IsInMapping = false;
                    // Runs after IsInMapping is reset, once all properties have been copied.
                    UpdateExternalRelations(dto, entity);
                });
        }
    }
}
