using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.Services.Common.Profiles;
    using SolraDex.Alyante.PD_TabelleModulo;
    using SolraDex.FenriVia.PD_TabelleModulo.DTO;

namespace SolraDex.FenriVia.PD_TabelleModulo.Profiles {
    #region TIPOPROGETTOPD
    /// <summary>
    /// Maps project types both ways, for their own manager and for the type of a project
    /// (ProgettoPDDTO.TipoPd). Reverse mapping flags the entity as being mapped while fields are
    /// copied.
    /// </summary>
    public class TipoProgettoPDDTOProfile : BaseProfile {
        public TipoProgettoPDDTOProfile()
            : base() {
            CreateMap<TipoProgettoPD, TipoProgettoPDDTO>()
                .ReverseMap()
                .BeforeMap((dto, entity) => {
                    ((IEntityWithMappingCapabilities)entity).IsInMapping = true;
                })
                .AfterMap((dto, entity) => {
                    ((IEntityWithMappingCapabilities)entity).IsInMapping = false;
                    this.UpdateExternalRelations(dto, entity);
                });
        }
    }
    #endregion
}
