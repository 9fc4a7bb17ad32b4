/*
 * Registers an AutoMapper map between the ClassificazioneArticoloFittizioMG entity and its DTO in
 * both directions. Only the DTO-to-entity direction gets the before and after hooks.
 */
namespace SolraDex.FenriVia.MG_TabelleModulo.Profiles
{
    using IEntityWithMappingCapabilities = SolraDex.AlyCE.DomainModel.IEntityWithMappingCapabilities;
    using SolraDex.FenriVia.MG_TabelleModulo.DTO;
	using SolraDex.Alyante.MG_TabelleModulo;
	using SolraDex.AlyCE.Services.Common.Profiles;
		
	public class ClassificazioneArticoloFittizioMGDTOProfile : BaseProfile
    {
        public ClassificazioneArticoloFittizioMGDTOProfile()
        {
            // ReverseMap returns the DTO-to-entity map, so the hooks run only when a DTO is mapped
            // onto an entity. If the entity does not implement IEntityWithMappingCapabilities, the
            // cast throws InvalidCastException.
            var dtoToEntityMapping = this.CreateMap<ClassificazioneArticoloFittizioMG, ClassificazioneArticoloFittizioMGDTO>()
            .ReverseMap()
            .BeforeMap((dto, entity) => ((IEntityWithMappingCapabilities)entity).IsInMapping = true)				
               .AfterMap((dto, entity) =>
            {
				((IEntityWithMappingCapabilities)entity).IsInMapping = false;
				// IsInMapping is cleared first, so UpdateExternalRelations from BaseProfile runs
				// with the flag false.
				this.UpdateExternalRelations(dto, entity);
            });
        }
    }
}
