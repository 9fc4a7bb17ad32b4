/*
 * Registers AutoMapper maps between McStockSerNumPD and its DTO in both directions; only the
 * DTO-to-entity map created by ReverseMap carries the flagging hooks.
 */
using AutoMapper;
using SolraDex.Alyante.PD_LorreLor;
using SolraDex.FenriVia.PD_LorreLor.DTO;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Services.Common.Profiles;

namespace SolraDex.FenriVia.PD_LorreLor.Profiles
{
    public class McStockSerNumPDDTOProfile : BaseProfile
    {
        public McStockSerNumPDDTOProfile()
        {
			// The entity must implement IEntityWithMappingCapabilities, or each hook cast throws
			// InvalidCastException.
			CreateMap<McStockSerNumPD, McStockSerNumPDDTO>()
				.ReverseMap()
				.BeforeMap((dto, entity) => ((IEntityWithMappingCapabilities)entity).IsInMapping = true)
				.AfterMap((dto, entity) => {
					((IEntityWithMappingCapabilities)entity).IsInMapping = false;
					UpdateExternalRelations(dto, entity);
				});

        }
    }
}
