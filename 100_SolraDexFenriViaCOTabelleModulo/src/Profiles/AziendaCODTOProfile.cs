/*
 * Registers AutoMapper maps from AziendaCO to AziendaCODTO and back, relying only on matching
 * member names. The reverse map sets IsInMapping on the entity while members are copied, then
 * clears it and calls UpdateExternalRelations.
 */
using SolraDex.AlyCE.Services.Common.Profiles;
using System.Linq.Expressions;
using SolraDex.Alyante.CO_TabelleModulo;
using SolraDex.FenriVia.CO_TabelleModulo.DTO;
using AutoMapper;
using SolraDex.AlyCE.Services.Common.Resolvers;
using SolraDex.AlyCE.Services.Common.DTO;
using SolraDex.AlyCE.DomainModel;


namespace SolraDex.FenriVia.CO_TabelleModulo.Profiles
{
	public class AziendaCODTOProfile : BaseProfile
	{   
		public AziendaCODTOProfile(): base()
		{
			var AziendaCOToAziendaCODTO = CreateMap<AziendaCO, AziendaCODTO>();
			AziendaCOToAziendaCODTO.ReverseMap().BeforeMap((dto, entity) => ((IEntityWithMappingCapabilities)entity).IsInMapping = true)
											.AfterMap((dto, entity) => 
											{
												((IEntityWithMappingCapabilities)entity).IsInMapping = false;
												UpdateExternalRelations(dto, entity);
											});
												
												
		}
	}
}
