/*
 * Sets up AutoMapper maps between McItemPD and McItemPDDTO both ways; the hooks after ReverseMap
 * affect only mapping a DTO onto an entity.
 */
using AutoMapper;
using SolraDex.Alyante.PD_LorreLor;
using SolraDex.FenriVia.PD_LorreLor.DTO;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Services.Common.Profiles;

namespace SolraDex.FenriVia.PD_LorreLor.Profiles
{
    public class McItemPDDTOProfile : BaseProfile
    {
        public McItemPDDTOProfile()
        {
			CreateMap<McItemPD, McItemPDDTO>()
				.ReverseMap()
				.BeforeMap((dto, entity) => ((IEntityWithMappingCapabilities)entity).IsInMapping = true)
				.AfterMap((dto, entity) => {
					((IEntityWithMappingCapabilities)entity).IsInMapping = false;
					// Called only after IsInMapping is reset to false, so the entity is unflagged
					// here.
					UpdateExternalRelations(dto, entity);
				});

        }
    }
}
