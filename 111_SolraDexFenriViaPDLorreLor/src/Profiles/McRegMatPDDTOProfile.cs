/*
 * Defines AutoMapper maps between McRegMatPD and McRegMatPDDTO in both directions; hooks added
 * after ReverseMap run only when mapping a DTO onto an entity.
 */
using AutoMapper;
using SolraDex.Alyante.PD_LorreLor;
using SolraDex.FenriVia.PD_LorreLor.DTO;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Services.Common.Profiles;

namespace SolraDex.FenriVia.PD_LorreLor.Profiles
{
    public class McRegMatPDDTOProfile : BaseProfile
    {
        public McRegMatPDDTOProfile()
        {
			// An entity type not implementing IEntityWithMappingCapabilities makes both hook casts
			// throw InvalidCastException.
			CreateMap<McRegMatPD, McRegMatPDDTO>()
				.ReverseMap()
				.BeforeMap((dto, entity) => ((IEntityWithMappingCapabilities)entity).IsInMapping = true)
				.AfterMap((dto, entity) => {
					((IEntityWithMappingCapabilities)entity).IsInMapping = false;
					UpdateExternalRelations(dto, entity);
				});

        }
    }
}
