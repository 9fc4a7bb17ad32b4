/*
 * Maps StatoArticoloMG to and from StatoArticoloMGDTO. Only the DTO-to-entity direction marks the
 * entity with IsInMapping while its members are copied.
 */
namespace SolraDex.FenriVia.MG_TabelleModulo.Profiles
{
    using IEntityWithMappingCapabilities = SolraDex.AlyCE.DomainModel.IEntityWithMappingCapabilities;
    using SolraDex.FenriVia.MG_TabelleModulo.DTO;
	using SolraDex.Alyante.MG_TabelleModulo;
	using SolraDex.AlyCE.Services.Common.Profiles;
		
	public class StatoArticoloMGDTOProfile : BaseProfile
    {
        public StatoArticoloMGDTOProfile()
        {
            // BeforeMap and AfterMap follow ReverseMap, so the entity-to-DTO direction stays a
            // plain map. The destination must implement IEntityWithMappingCapabilities, otherwise
            // the cast throws.
            var dtoToEntityMapping = this.CreateMap<StatoArticoloMG, StatoArticoloMGDTO>()
            .ReverseMap()
            .BeforeMap((dto, entity) => ((IEntityWithMappingCapabilities)entity).IsInMapping = true)				
               .AfterMap((dto, entity) =>
            {
				((IEntityWithMappingCapabilities)entity).IsInMapping = false;
				// This runs last, after IsInMapping is back to false.
				this.UpdateExternalRelations(dto, entity);
            });
        }
    }
}
