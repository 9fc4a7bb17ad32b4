/*
 * Maps the MasterRegistrazioneCO entity to its DTO and, through ReverseMap, back again. In the
 * DTO-to-entity direction, the entity's IsInMapping flag is true while members are copied.
 */
namespace SolraDex.FenriVia.CO_TabelleModulo.Profiles
{
	using AutoMapper;
	using DTO = SolraDex.FenriVia.CO_TabelleModulo.DTO;
	using Model = SolraDex.Alyante.CO_TabelleModulo;
	using Helpers = SolraDex.AlyCE.Common.Helpers;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.Services.Common.Profiles;
	
	public class MasterRegistrazioneCODTOProfile : BaseProfile
    {
		public MasterRegistrazioneCODTOProfile() : base()
		{
			var profile = this
				.CreateMap<Model.MasterRegistrazioneCO, DTO.MasterRegistrazioneCODTO>()
				.ReverseMap()
				.BeforeMap((dto, entity) => ((IEntityWithMappingCapabilities)entity).IsInMapping = true)
				.AfterMap((dto, entity) =>
				{
					((IEntityWithMappingCapabilities)entity).IsInMapping = false;
					// Runs after the flag is cleared; the casts throw InvalidCastException if the
					// entity lacks IEntityWithMappingCapabilities.
					this.UpdateExternalRelations(dto, entity);
				});
			
		}
	}
}
