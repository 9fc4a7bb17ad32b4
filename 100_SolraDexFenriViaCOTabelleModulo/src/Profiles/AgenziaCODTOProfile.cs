/*
 * Registers AutoMapper maps from the AgenziaCO entity to AgenziaCODTO and back, renaming three
 * fields whose names differ. When a DTO is mapped onto an entity, the entity is flagged
 * IsInMapping while its members are written, and afterwards UpdateExternalRelations from the base
 * profile runs on the pair.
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
	public class AgenziaCODTOProfile : BaseProfile
	{   
		public AgenziaCODTOProfile(): base()
		{
            var AgenziaCOToAgenziaCODTO = CreateMap<AgenziaCO, AgenziaCODTO>();
			AgenziaCOToAgenziaCODTO.ForMember(dto => dto.CodBanca, expr => expr.MapFrom(entity => entity.CodiceBanca));
			AgenziaCOToAgenziaCODTO.ForMember(dto => dto.Codice, expr => expr.MapFrom(entity => entity.CodiceAgenziaCO));
			AgenziaCOToAgenziaCODTO.ForMember(dto => dto.Descrizione, expr => expr.MapFrom(entity => entity.Descr));	
			// The cast throws if the destination does not implement
			// IEntityWithMappingCapabilities. The flag stays set until AfterMap, so it covers
			// every member written below.
			AgenziaCOToAgenziaCODTO.ReverseMap().BeforeMap((dto, entity) => ((IEntityWithMappingCapabilities)entity).IsInMapping = true)
											.ForMember(entity => entity.CodiceBanca, expr => expr.MapFrom(dto => dto.CodBanca))
											.ForMember(entity => entity.CodiceAgenziaCO, expr => expr.MapFrom(dto => dto.Codice))
											.ForMember(entity => entity.Descr, expr => expr.MapFrom(dto => dto.Descrizione))
											.AfterMap((dto, entity) => 
											{
												((IEntityWithMappingCapabilities)entity).IsInMapping = false;
												// Runs after the flag is cleared and gets both the
												// DTO and the filled entity.
												UpdateExternalRelations(dto, entity);
											});
												
												
		}
	}
}
