/*
 * Sets up both-way AutoMapper maps for McWorkcenterPD and McWorkcenterPDDTO; the before and after
 * hooks apply only to mapping a DTO onto an entity.
 */
using AutoMapper;
using SolraDex.Alyante.PD_LorreLor;
using SolraDex.FenriVia.PD_LorreLor.DTO;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Services.Common.Profiles;

namespace SolraDex.FenriVia.PD_LorreLor.Profiles
{
    public class McWorkcenterPDDTOProfile : BaseProfile
    {
        public McWorkcenterPDDTOProfile()
        {
			CreateMap<McWorkcenterPD, McWorkcenterPDDTO>()
				.ReverseMap()
				.BeforeMap((dto, entity) => ((IEntityWithMappingCapabilities)entity).IsInMapping = true)
				.AfterMap((dto, entity) => {
					((IEntityWithMappingCapabilities)entity).IsInMapping = false;
					// Executes once the in-mapping flag has been cleared, so the entity is
					// unflagged during this step.
					UpdateExternalRelations(dto, entity);
				});

        }
    }
}
