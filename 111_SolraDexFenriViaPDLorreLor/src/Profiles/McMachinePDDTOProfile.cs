/*
 * Registers both-way AutoMapper maps for McMachinePD and McMachinePDDTO; the before and after
 * hooks belong to the DTO-to-entity map created by ReverseMap.
 */
using AutoMapper;
using SolraDex.Alyante.PD_LorreLor;
using SolraDex.FenriVia.PD_LorreLor.DTO;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Services.Common.Profiles;

namespace SolraDex.FenriVia.PD_LorreLor.Profiles
{
    public class McMachinePDDTOProfile : BaseProfile
    {
        public McMachinePDDTOProfile()
        {
			// The entity must implement IEntityWithMappingCapabilities, or each hook cast throws
			// InvalidCastException.
			CreateMap<McMachinePD, McMachinePDDTO>()
				.ReverseMap()
				.BeforeMap((dto, entity) => ((IEntityWithMappingCapabilities)entity).IsInMapping = true)
				.AfterMap((dto, entity) => {
					((IEntityWithMappingCapabilities)entity).IsInMapping = false;
					UpdateExternalRelations(dto, entity);
				});

        }
    }
}
