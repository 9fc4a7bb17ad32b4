/*
 * Maps ValutaCO to ValutaCODTO and back, marking the target entity as in mapping until copying
 * ends, then passing both objects to the base profile.
 */
using AutoMapper;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Services.Common.DTO;
using SolraDex.AlyCE.Services.Common.Profiles;
using SolraDex.FenriVia.CO_TabelleModulo.DTO;
using SolraDex.Alyante.CO_TabelleModulo;

namespace SolraDex.FenriVia.CO_TabelleModulo.Profiles
{
    public class ValutaCODTOProfile : BaseProfile
    {
        public ValutaCODTOProfile()
        {
            // BeforeMap and AfterMap attach only to the reversed map, so entity-to-DTO mapping
            // runs without them.
            CreateMap<ValutaCO, ValutaCODTO>().ReverseMap().BeforeMap((dto, entity) => ((IEntityWithMappingCapabilities)entity).IsInMapping = true)
            .AfterMap((dto, entity)=> 
            {
                ((IEntityWithMappingCapabilities)entity).IsInMapping = false;
                base.UpdateExternalRelations(dto, entity);
            });
        }
    }
}
