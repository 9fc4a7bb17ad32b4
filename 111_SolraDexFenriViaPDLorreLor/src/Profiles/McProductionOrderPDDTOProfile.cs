/*
 * Registers AutoMapper maps between McProductionOrderPD and McProductionOrderPDDTO both ways; only
 * the DTO-to-entity direction, added by ReverseMap, runs the flagging hooks.
 */
using AutoMapper;
using SolraDex.Alyante.PD_LorreLor;
using SolraDex.FenriVia.PD_LorreLor.DTO;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Services.Common.Profiles;

namespace SolraDex.FenriVia.PD_LorreLor.Profiles
{
    public class McProductionOrderPDDTOProfile : BaseProfile
    {
        public McProductionOrderPDDTOProfile()
        {
			// Both hooks cast the entity to IEntityWithMappingCapabilities, so an entity type
			// lacking it makes them throw InvalidCastException.
			CreateMap<McProductionOrderPD, McProductionOrderPDDTO>()
				.ReverseMap()
				.BeforeMap((dto, entity) => ((IEntityWithMappingCapabilities)entity).IsInMapping = true)
				.AfterMap((dto, entity) => {
					((IEntityWithMappingCapabilities)entity).IsInMapping = false;
					UpdateExternalRelations(dto, entity);
				});

        }
    }
}
