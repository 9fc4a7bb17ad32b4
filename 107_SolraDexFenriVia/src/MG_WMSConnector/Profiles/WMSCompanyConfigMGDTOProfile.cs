/*
 * Configures AutoMapper in both directions between WMSCompanyConfigMG and its DTO. On the reverse,
 * DTO-to-entity map, the entity's IsInMapping flag is set before mapping and cleared afterwards,
 * and then UpdateExternalRelations runs on the mapped entity. The casts require the entity to
 * implement IEntityWithMappingCapabilities.
 */
using System.Linq.Expressions;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Common.DTO;
using SolraDex.AlyCE.Services.Common.Profiles;
using SolraDex.Alyante.MG_WMSConnector;
using SolraDex.FenriVia.MG_WMSConnector.DTO;

namespace SolraDex.FenriVia.MG_WMSConnector.Profiles
{
	public class WMSCompanyConfigMGDTOProfile : BaseProfile
	{
		public WMSCompanyConfigMGDTOProfile()
		{
			CreateMap<WMSCompanyConfigMG, WMSCompanyConfigMGDTO>()
				.ReverseMap()
				.BeforeMap((dto,entity) => ((IEntityWithMappingCapabilities)entity).IsInMapping = true)
				.AfterMap((dto, entity) => {
					((IEntityWithMappingCapabilities)entity).IsInMapping = false;
					UpdateExternalRelations(dto, entity);;
				});
		}
	}
}
