/*
 * Registers the AutoMapper map from NodoPD to NodoPDDTO and its reverse. In the DTO-to-entity
 * direction, the entity must implement IEntityWithMappingCapabilities, or the cast throws.
 */
using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.Services.Common.Profiles;
    using SolraDex.AlyCE.Services.Common.DTO;
    using SolraDex.Alyante.PD_TabelleModulo;
    using SolraDex.FenriVia.PD_TabelleModulo.DTO;
    using AutoMapper;

namespace SolraDex.FenriVia.PD_TabelleModulo.Profiles {
    #region NODOPD
    public class NodoPDDTOProfile : BaseProfile {
        public NodoPDDTOProfile()
            : base() {
            CreateMap<NodoPD, NodoPDDTO>()
                .ReverseMap()
                .BeforeMap((dto, entity) => {
                    ((IEntityWithMappingCapabilities)entity).IsInMapping = true;
                })
                .AfterMap((dto, entity) => {
                    ((IEntityWithMappingCapabilities)entity).IsInMapping = false;
                    // The flag is already false here, so UpdateExternalRelations sees the entity
                    // outside mapping.
                    this.UpdateExternalRelations(dto, entity);
                });
        }
    }
    #endregion
}
