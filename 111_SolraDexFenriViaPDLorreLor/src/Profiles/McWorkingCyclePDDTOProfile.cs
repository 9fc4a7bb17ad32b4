/*
 * Defines AutoMapper maps between McWorkingCyclePD and McWorkingCyclePDDTO both ways; hooks
 * chained after ReverseMap belong only to the DTO-to-entity direction.
 */
using AutoMapper;
using SolraDex.Alyante.PD_LorreLor;
using SolraDex.FenriVia.PD_LorreLor.DTO;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Services.Common.Profiles;

namespace SolraDex.FenriVia.PD_LorreLor.Profiles
{
    public class McWorkingCyclePDDTOProfile : BaseProfile
    {
        public McWorkingCyclePDDTOProfile()
        {
			// Both hooks cast the entity to IEntityWithMappingCapabilities, so an entity type
			// lacking it makes them throw InvalidCastException.
			CreateMap<McWorkingCyclePD, McWorkingCyclePDDTO>()
				.ReverseMap()
				.BeforeMap((dto, entity) => ((IEntityWithMappingCapabilities)entity).IsInMapping = true)
				.AfterMap((dto, entity) => {
					((IEntityWithMappingCapabilities)entity).IsInMapping = false;
					UpdateExternalRelations(dto, entity);
				});

        }
    }
}
