/*
 * Builds a two-way AutoMapper map between SedeCO and SedeCODTO, where only the DTO-to-entity
 * direction has hooks that flag the entity while its members are copied.
 */
using AutoMapper;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Services.Common.DTO;
using SolraDex.AlyCE.Services.Common.Profiles;
using SolraDex.FenriVia.CO_TabelleModulo.DTO;
using SolraDex.Alyante.CO_TabelleModulo;

namespace SolraDex.FenriVia.CO_TabelleModulo.Profiles
{
    public class SedeCODTOProfile : BaseProfile
    {
        public SedeCODTOProfile()
        {
            // The cast throws if the destination entity does not implement
            // IEntityWithMappingCapabilities.
            CreateMap<SedeCO, SedeCODTO>().ReverseMap().BeforeMap((dto, entity) => ((IEntityWithMappingCapabilities)entity).IsInMapping = true)
            .AfterMap((dto, entity)=> 
            {
                ((IEntityWithMappingCapabilities)entity).IsInMapping = false;
                base.UpdateExternalRelations(dto, entity);
            });
        }
    }
}
