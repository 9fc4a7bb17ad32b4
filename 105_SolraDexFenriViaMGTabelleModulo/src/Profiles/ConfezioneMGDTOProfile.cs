/*
 * Maps ConfezioneMG to and from its DTO. On the DTO-to-entity direction it brackets the mapping
 * with the IsInMapping flag and fills the DescrizioniLingua collection through a dedicated
 * resolver instead of by default member mapping.
 */
namespace SolraDex.FenriVia.MG_TabelleModulo.Profiles
{
    using IEntityWithMappingCapabilities = SolraDex.AlyCE.DomainModel.IEntityWithMappingCapabilities;
    using SolraDex.FenriVia.MG_TabelleModulo.DTO;
	using SolraDex.Alyante.MG_TabelleModulo;
	using SolraDex.AlyCE.Services.Common.Profiles;
	using AutoMapper;
		
	public class ConfezioneMGDTOProfile : BaseProfile
    {
        public ConfezioneMGDTOProfile()
        {
            // The hooks and the ForMember rule apply only to the reversed map. The resolver takes
            // the DTO's DescrizioniLingua as IEnumerable of IDTO and produces the entity's
            // DescrizioniLingua, so the elements must implement IDTO.
            var dtoToEntityMapping = this.CreateMap<ConfezioneMG, ConfezioneMGDTO>()
            .ReverseMap()
            .BeforeMap((dto, entity) => ((IEntityWithMappingCapabilities)entity).IsInMapping = true)				
                .ForMember
                    (
                        entity => entity.DescrizioniLingua,
                        expr => expr.ResolveUsing<DescrizioneLinguaMGSetResolver, System.Collections.Generic.IEnumerable<AlyCE.Services.Common.IDTO>>(src => src.DescrizioniLingua)
                    )
                            .AfterMap((dto, entity) =>
            {
				((IEntityWithMappingCapabilities)entity).IsInMapping = false;
				// This runs after the members, DescrizioniLingua included, are mapped and after
				// IsInMapping is reset to false.
				this.UpdateExternalRelations(dto, entity);
            });
        }
        /// <summary>
        /// Has no body of its own, so all conversion into the DescrizioneLinguaMGSet of
        /// DescrizioneLinguaMG items comes from BaseEntitySetResolver. The items correspond to the
        /// type mapped by DescrizioneLinguaMGDTOProfile.
        /// </summary>
        private class DescrizioneLinguaMGSetResolver : AlyCE.Services.Common.Resolvers.BaseEntitySetResolver<DescrizioneLinguaMGSet, DescrizioneLinguaMG>
        {
        }
    }
}
