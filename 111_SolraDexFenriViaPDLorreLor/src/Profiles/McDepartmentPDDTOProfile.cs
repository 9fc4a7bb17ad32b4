/*
 * Defines both-way AutoMapper maps for McDepartmentPD and its DTO; only the reverse map, from DTO
 * to entity, carries the before and after hooks.
 */
using AutoMapper;
using SolraDex.Alyante.PD_LorreLor;
using SolraDex.FenriVia.PD_LorreLor.DTO;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Services.Common.Profiles;

namespace SolraDex.FenriVia.PD_LorreLor.Profiles
{
    public class McDepartmentPDDTOProfile : BaseProfile
    {
        public McDepartmentPDDTOProfile()
        {
			// Both hook casts throw InvalidCastException if the entity type does not implement
			// IEntityWithMappingCapabilities.
			CreateMap<McDepartmentPD, McDepartmentPDDTO>()
				.ReverseMap()
				.BeforeMap((dto, entity) => ((IEntityWithMappingCapabilities)entity).IsInMapping = true)
				.AfterMap((dto, entity) => {
					((IEntityWithMappingCapabilities)entity).IsInMapping = false;
					UpdateExternalRelations(dto, entity);
				});

        }
    }
}
