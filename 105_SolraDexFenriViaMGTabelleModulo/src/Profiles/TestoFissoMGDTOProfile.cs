/*
 * Maps between the TestoFissoMG entity and its DTO in both directions, with hooks on the
 * DTO-to-entity direction only.
 */
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.MetaData;
using SolraDex.AlyCE.Services.Common.Profiles;
using SolraDex.Alyante.MG_TabelleModulo;
using SolraDex.FenriVia.MG_TabelleModulo.DTO;

namespace SolraDex.FenriVia.MG_TabelleModulo.Profiles
{
    public class TestoFissoMGDTOProfile : BaseProfile
    {
        #region Constructors

        public TestoFissoMGDTOProfile()
        {
            // The hooks after ReverseMap belong to the DTO-to-entity map. They raise IsInMapping
            // while members are copied, and the cast throws if the entity lacks
            // IEntityWithMappingCapabilities.
            CreateMap<TestoFissoMG, TestoFissoMGDTO>()
                .ReverseMap()
                .BeforeMap((dto, entity) => ((IEntityWithMappingCapabilities)entity).IsInMapping = true)
                .AfterMap((dto, entity) =>
                {
                    ((IEntityWithMappingCapabilities)entity).IsInMapping = false;
                    // Runs after the flag is cleared, so the relation update sees the entity
                    // outside mapping.
                    UpdateExternalRelations(dto, entity);
                });
        }

        #endregion Constructors
    }
}
