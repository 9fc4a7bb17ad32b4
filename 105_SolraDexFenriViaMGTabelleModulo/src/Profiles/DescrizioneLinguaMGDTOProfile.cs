/*
 * Maps DescrizioneLinguaMG to and from its DTO. When a DTO is copied onto an entity, IsInMapping
 * is set true beforehand and cleared afterwards.
 */
namespace SolraDex.FenriVia.MG_TabelleModulo.Profiles
{
    using IEntityWithMappingCapabilities = SolraDex.AlyCE.DomainModel.IEntityWithMappingCapabilities;
    using SolraDex.FenriVia.MG_TabelleModulo.DTO;
	using SolraDex.Alyante.MG_TabelleModulo;
	using SolraDex.AlyCE.Services.Common.Profiles;
		
	public class DescrizioneLinguaMGDTOProfile : BaseProfile
    {
        public DescrizioneLinguaMGDTOProfile()
        {
            // The BeforeMap and AfterMap hooks are attached after ReverseMap, so mapping from
            // entity to DTO runs neither of them. The cast requires the entity to implement
            // IEntityWithMappingCapabilities.
            var dtoToEntityMapping = this.CreateMap<DescrizioneLinguaMG, DescrizioneLinguaMGDTO>()
            .ReverseMap()
            .BeforeMap((dto, entity) => ((IEntityWithMappingCapabilities)entity).IsInMapping = true)				
               .AfterMap((dto, entity) =>
            {
				((IEntityWithMappingCapabilities)entity).IsInMapping = false;
				// IsInMapping is already false when BaseProfile updates the external relations.
				this.UpdateExternalRelations(dto, entity);
            });
        }
    }
}
