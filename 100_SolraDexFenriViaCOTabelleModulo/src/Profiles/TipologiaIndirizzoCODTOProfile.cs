/*
 * Sets up the two-way AutoMapper map for TipologiaIndirizzoCO and its DTO, setting a flag on the
 * entity before each DTO-to-entity copy and clearing it afterwards.
 */
using AutoMapper;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Services.Common.DTO;
using SolraDex.AlyCE.Services.Common.Profiles;
using SolraDex.FenriVia.CO_TabelleModulo.DTO;
using SolraDex.Alyante.CO_TabelleModulo;

namespace SolraDex.FenriVia.CO_TabelleModulo.Profiles
{
    public class TipologiaIndirizzoCODTOProfile : BaseProfile
    {
        public TipologiaIndirizzoCODTOProfile()
        {
            CreateMap<TipologiaIndirizzoCO, TipologiaIndirizzoCODTO>().ReverseMap().BeforeMap((dto, entity) => ((IEntityWithMappingCapabilities)entity).IsInMapping = true)
            .AfterMap((dto, entity)=> 
            {
                ((IEntityWithMappingCapabilities)entity).IsInMapping = false;
                // This call runs after the flag is cleared, so the entity no longer reports being
                // in mapping here.
                base.UpdateExternalRelations(dto, entity);
            });
        }
    }
}
