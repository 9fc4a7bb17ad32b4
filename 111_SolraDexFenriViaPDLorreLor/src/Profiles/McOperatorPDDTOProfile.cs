/*
 * Defines AutoMapper maps between McOperatorPD and its DTO in both directions; hooks chained after
 * ReverseMap run only when a DTO is mapped onto an entity.
 */
using AutoMapper;
using SolraDex.Alyante.PD_LorreLor;
using SolraDex.FenriVia.PD_LorreLor.DTO;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Services.Common.Profiles;

namespace SolraDex.FenriVia.PD_LorreLor.Profiles
{
    public class McOperatorPDDTOProfile : BaseProfile
    {
        public McOperatorPDDTOProfile()
        {
			CreateMap<McOperatorPD, McOperatorPDDTO>()
				.ReverseMap()
				.BeforeMap((dto, entity) => ((IEntityWithMappingCapabilities)entity).IsInMapping = true)
				.AfterMap((dto, entity) => {
					((IEntityWithMappingCapabilities)entity).IsInMapping = false;
					// Runs once the in-mapping flag has been cleared, so the entity is not flagged
					// during this step.
					UpdateExternalRelations(dto, entity);
				});

        }
    }
}
