/*
 * Sets up both-way AutoMapper maps for McRegAvanzPD and its DTO; the before and after hooks apply
 * only to the reverse, DTO-to-entity, map.
 */
using AutoMapper;
using SolraDex.Alyante.PD_LorreLor;
using SolraDex.FenriVia.PD_LorreLor.DTO;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Services.Common.Profiles;

namespace SolraDex.FenriVia.PD_LorreLor.Profiles
{
    public class McRegAvanzPDDTOProfile : BaseProfile
    {
        public McRegAvanzPDDTOProfile()
        {
			CreateMap<McRegAvanzPD, McRegAvanzPDDTO>()
				.ReverseMap()
				.BeforeMap((dto, entity) => ((IEntityWithMappingCapabilities)entity).IsInMapping = true)
				.AfterMap((dto, entity) => {
					((IEntityWithMappingCapabilities)entity).IsInMapping = false;
					// Executes after IsInMapping returns to false, so the entity is no longer
					// flagged here.
					UpdateExternalRelations(dto, entity);
				});

        }
    }
}
