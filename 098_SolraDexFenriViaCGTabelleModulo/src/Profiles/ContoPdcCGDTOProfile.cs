/*
 * Registers the map from the ContoPdcCG entity to ContoPdcCGDTO and the reverse map from DTO to
 * entity. The BeforeMap and AfterMap hooks are chained after ReverseMap, so they apply only in the
 * DTO-to-entity direction: IsInMapping is set for the length of the copy and cleared afterwards.
 * Both hooks cast the entity to IEntityWithMappingCapabilities, so an entity lacking that
 * interface fails with InvalidCastException.
 */
using SolraDex.Alyante.CG_TabelleModulo;
using SolraDex.FenriVia.CG_TabelleModulo.DTO;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Query;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Services.Common.Profiles;

namespace SolraDex.FenriVia.CG_TabelleModulo.Profiles
{
    public class ContoPdcCGDTOProfile : BaseProfile
    {
        #region Public Methods

        #endregion Public Methods

        #region Private Methods

        #endregion Private Methods

        #region Ctors

        public ContoPdcCGDTOProfile()
        {
            // mapper per ContoPdcCGDTO
            // -------------------------
            // mapper del DTO verso l'entita'
            CreateMap<ContoPdcCG, ContoPdcCGDTO>()
                              .ReverseMap()
                              .BeforeMap((dto, entity) => ((IEntityWithMappingCapabilities)entity).IsInMapping = true)
                              .AfterMap((dto, entity) =>
                              {
                                  ((IEntityWithMappingCapabilities)entity).IsInMapping = false;
                                   // Runs after IsInMapping has been reset to false, so the
                                   // relation update sees the entity outside mapping mode.
                                   UpdateExternalRelations(dto, entity);
                              });
        }
        #endregion Ctors
    }
}
