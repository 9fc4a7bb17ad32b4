/*
 * Defines both-way AutoMapper maps for McStockPD and McStockPDDTO; hooks chained after ReverseMap
 * run only when a DTO is mapped onto an entity.
 */
using AutoMapper;
using SolraDex.Alyante.PD_LorreLor;
using SolraDex.FenriVia.PD_LorreLor.DTO;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Services.Common.Profiles;

namespace SolraDex.FenriVia.PD_LorreLor.Profiles
{
    public class McStockPDDTOProfile : BaseProfile
    {
        public McStockPDDTOProfile()
        {
			CreateMap<McStockPD, McStockPDDTO>()
				.ReverseMap()
				.BeforeMap((dto, entity) => ((IEntityWithMappingCapabilities)entity).IsInMapping = true)
				.AfterMap((dto, entity) => {
					((IEntityWithMappingCapabilities)entity).IsInMapping = false;
					// Runs after IsInMapping is reset to false, so the entity is no longer
					// flagged.
					UpdateExternalRelations(dto, entity);
				});

        }
    }
}
