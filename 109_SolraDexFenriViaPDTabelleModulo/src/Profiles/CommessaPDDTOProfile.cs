/*
 * Registers the AutoMapper map from CommessaPD to CommessaPDDTO and its reverse. The hooks attach
 * only to the reverse, DTO-to-entity map, and they keep the entity's IsInMapping flag true while
 * DTO values are copied in.
 */
using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.Services.Common.Profiles;
    using SolraDex.AlyCE.Services.Common.DTO;
    using SolraDex.Alyante.PD_TabelleModulo;
    using SolraDex.FenriVia.PD_TabelleModulo.DTO;
    using AutoMapper;

namespace SolraDex.FenriVia.PD_TabelleModulo.Profiles {
    #region COMMESSAPD
    public class CommessaPDDTOProfile : BaseProfile {
        public CommessaPDDTOProfile()
            : base() {
            CreateMap<CommessaPD, CommessaPDDTO>()
                .ReverseMap()
                .BeforeMap((dto, entity) => {
                    ((IEntityWithMappingCapabilities)entity).IsInMapping = true;
                })
                .AfterMap((dto, entity) => {
                    ((IEntityWithMappingCapabilities)entity).IsInMapping = false;
                    // Runs after the flag is cleared. If mapping throws earlier, AfterMap does not
                    // run and IsInMapping stays true.
                    this.UpdateExternalRelations(dto, entity);
                });
        }
    }
    #endregion
}
