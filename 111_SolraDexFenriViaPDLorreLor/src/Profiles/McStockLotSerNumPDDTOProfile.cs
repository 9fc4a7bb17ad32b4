/*
 * Sets up AutoMapper maps between McStockLotSerNumPD and McStockLotSerNumPDDTO both ways; the
 * before and after hooks affect only the reverse, DTO-to-entity, direction.
 */
using AutoMapper;
using SolraDex.Alyante.PD_LorreLor;
using SolraDex.FenriVia.PD_LorreLor.DTO;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Services.Common.Profiles;

namespace SolraDex.FenriVia.PD_LorreLor.Profiles
{
    public class McStockLotSerNumPDDTOProfile : BaseProfile
    {
        public McStockLotSerNumPDDTOProfile()
        {
			// Both hooks cast the entity to IEntityWithMappingCapabilities, so a type lacking it
			// makes them throw InvalidCastException.
			CreateMap<McStockLotSerNumPD, McStockLotSerNumPDDTO>()
				.ReverseMap()
				.BeforeMap((dto, entity) => ((IEntityWithMappingCapabilities)entity).IsInMapping = true)
				.AfterMap((dto, entity) => {
					((IEntityWithMappingCapabilities)entity).IsInMapping = false;
					UpdateExternalRelations(dto, entity);
				});

        }
    }
}
