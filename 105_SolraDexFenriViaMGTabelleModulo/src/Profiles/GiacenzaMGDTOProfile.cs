/*
 * Maps GiacenzaMG to and from GiacenzaMGDTO. On the DTO-to-entity direction it sets IsInMapping
 * true before copying and resets it afterwards.
 */
namespace SolraDex.FenriVia.MG_TabelleModulo.Profiles
{
    using IEntityWithMappingCapabilities = SolraDex.AlyCE.DomainModel.IEntityWithMappingCapabilities;
    using SolraDex.FenriVia.MG_TabelleModulo.DTO;
	using SolraDex.Alyante.MG_TabelleModulo;
	using SolraDex.AlyCE.Services.Common.Profiles;
		
	public class GiacenzaMGDTOProfile : BaseProfile
    {
        public GiacenzaMGDTOProfile()
        {
            // Every hook follows ReverseMap and therefore affects only DTO-to-entity mapping. An
            // entity that does not implement IEntityWithMappingCapabilities fails the cast.
            var dtoToEntityMapping = this.CreateMap<GiacenzaMG, GiacenzaMGDTO>()
            .ReverseMap()
            .BeforeMap((dto, entity) => ((IEntityWithMappingCapabilities)entity).IsInMapping = true)				
               .AfterMap((dto, entity) =>
            {
				((IEntityWithMappingCapabilities)entity).IsInMapping = false;
				// This step comes after the flag reset, so UpdateExternalRelations sees
				// IsInMapping false.
				this.UpdateExternalRelations(dto, entity);
            });
        }
    }
}
