/*
 * Maps RicalcoloPrezziMG to and from its DTO. The DTO-to-entity direction is bracketed by setting
 * and clearing IsInMapping and then ends by updating external relations.
 */
namespace SolraDex.FenriVia.MG_TabelleModulo.Profiles
{
    using IEntityWithMappingCapabilities = SolraDex.AlyCE.DomainModel.IEntityWithMappingCapabilities;
    using SolraDex.FenriVia.MG_TabelleModulo.DTO;
	using SolraDex.Alyante.MG_TabelleModulo;
	using SolraDex.AlyCE.Services.Common.Profiles;
		
	public class RicalcoloPrezziMGDTOProfile : BaseProfile
    {
        public RicalcoloPrezziMGDTOProfile()
        {
            // ReverseMap switches the chain to the DTO-to-entity map. The lambdas therefore
            // receive the DTO as source and the entity as destination, and the entity is cast to
            // IEntityWithMappingCapabilities.
            var dtoToEntityMapping = this.CreateMap<RicalcoloPrezziMG, RicalcoloPrezziMGDTO>()
            .ReverseMap()
            .BeforeMap((dto, entity) => ((IEntityWithMappingCapabilities)entity).IsInMapping = true)				
               .AfterMap((dto, entity) =>
            {
				((IEntityWithMappingCapabilities)entity).IsInMapping = false;
				// The flag is reset first, so BaseProfile's UpdateExternalRelations always runs
				// with IsInMapping false.
				this.UpdateExternalRelations(dto, entity);
            });
        }
    }
}
