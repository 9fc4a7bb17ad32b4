/*
 * Registers both-way AutoMapper maps for McStockLotPD and its DTO; the flagging hooks belong only
 * to the DTO-to-entity map from ReverseMap.
 */
using AutoMapper;
using SolraDex.Alyante.PD_LorreLor;
using SolraDex.FenriVia.PD_LorreLor.DTO;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Services.Common.Profiles;

namespace SolraDex.FenriVia.PD_LorreLor.Profiles
{
    public class McStockLotPDDTOProfile : BaseProfile
    {
        public McStockLotPDDTOProfile()
        {
			CreateMap<McStockLotPD, McStockLotPDDTO>()
				.ReverseMap()
				.BeforeMap((dto, entity) => ((IEntityWithMappingCapabilities)entity).IsInMapping = true)
				.AfterMap((dto, entity) => {
					((IEntityWithMappingCapabilities)entity).IsInMapping = false;
					// Called after the in-mapping flag is cleared, so the entity is unflagged
					// during this call.
					UpdateExternalRelations(dto, entity);
				});

        }
    }
}
