/*
 * Registers AutoMapper maps between McBillMaterialPD and McBillMaterialPDDTO in both directions;
 * the hooks chained after ReverseMap apply only to the DTO-to-entity direction.
 */
using AutoMapper;
using SolraDex.Alyante.PD_LorreLor;
using SolraDex.FenriVia.PD_LorreLor.DTO;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Services.Common.Profiles;

namespace SolraDex.FenriVia.PD_LorreLor.Profiles
{
    public class McBillMaterialPDDTOProfile : BaseProfile
    {
        public McBillMaterialPDDTOProfile()
        {
			CreateMap<McBillMaterialPD, McBillMaterialPDDTO>()
				.ReverseMap()
				.BeforeMap((dto, entity) => ((IEntityWithMappingCapabilities)entity).IsInMapping = true)
				.AfterMap((dto, entity) => {
					((IEntityWithMappingCapabilities)entity).IsInMapping = false;
					// Runs after the in-mapping flag is cleared, so the entity is no longer
					// flagged during this call.
					UpdateExternalRelations(dto, entity);
				});

        }
    }
}
