/*
 * Registers the GruppoPdcCG-to-GruppoPdcCGDTO map and its reverse. Because the hooks follow
 * ReverseMap, only DTO-to-entity mapping flags the entity with IsInMapping during the copy, clears
 * the flag, then updates external relations; the entity must implement
 * IEntityWithMappingCapabilities or the casts throw.
 */
using SolraDex.Alyante.CG_TabelleModulo;
using SolraDex.FenriVia.CG_TabelleModulo.DTO;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Query;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Services.Common.Profiles;

namespace SolraDex.FenriVia.CG_TabelleModulo.Profiles
{
    public class GruppoPdcCGDTOProfile : BaseProfile
    {
        #region Ctors

        public GruppoPdcCGDTOProfile()
        {
            // mapper per GruppoPdcCGDTO
            // -------------------------
            // mapper del DTO verso l'entita'
            CreateMap<GruppoPdcCG, GruppoPdcCGDTO>()
                              .ReverseMap()
                              .BeforeMap((dto, entity) => ((IEntityWithMappingCapabilities)entity).IsInMapping = true)
                              .AfterMap((dto, entity) =>
                              {
                                  ((IEntityWithMappingCapabilities)entity).IsInMapping = false;
                                   // The flag is cleared first, so UpdateExternalRelations sees
                                   // the entity no longer in mapping mode.
                                   UpdateExternalRelations(dto, entity);
                              });
        }
        #endregion Ctors
    }
}
