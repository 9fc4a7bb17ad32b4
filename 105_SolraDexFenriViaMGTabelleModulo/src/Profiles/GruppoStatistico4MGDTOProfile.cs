/*
 * Registers AutoMapper maps between the GruppoStatistico4MG entity and its DTO in both directions.
 * The DTO-to-entity map sets the entity's IsInMapping flag before copying and, after copying,
 * clears it and calls the base UpdateExternalRelations with the DTO and the entity.
 */
namespace SolraDex.FenriVia.MG_TabelleModulo.Profiles
{
    using System;
    using AutoMapper;
    using SolraDex.Alyante.MG_TabelleModulo;
    using SolraDex.FenriVia.MG_TabelleModulo.DTO;
    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.Services.Common.Profiles;

    /// <summary>
    ///     <para>Contains the GruppoStatistico4MGDTOProfile type.</para>
    /// </summary>
    public class GruppoStatistico4MGDTOProfile : BaseProfile
    {
        /// <summary>
        /// A delegate stored here replaces the default after-map lambda, so the flag would not be
        /// cleared and UpdateExternalRelations would not run.
        /// </summary>
        private static readonly Action<GruppoStatistico4MGDTO, GruppoStatistico4MG> OnAfterMapAction;

        /// <summary>
        ///     <para>Initializes a new instance of the <see cref="GruppoStatistico4MGDTOProfile" /> class.</para>
        /// </summary>
        public GruppoStatistico4MGDTOProfile()
        {
            // Because the hooks follow ReverseMap, they run only when a DTO is mapped onto an
            // entity; the entity must implement IEntityWithMappingCapabilities or the cast fails.
            this.CreateMap<GruppoStatistico4MG, GruppoStatistico4MGDTO>()
                .ReverseMap()
                .BeforeMap((dto, entity) => ((IEntityWithMappingCapabilities)entity).IsInMapping = true)
                .AfterMap(OnAfterMapAction ?? ((dto, entity) =>
                    {
                        ((IEntityWithMappingCapabilities)entity).IsInMapping = false;
                        // The flag is already false when this runs.
                        this.UpdateExternalRelations(dto, entity);
                    }));
        }
    }
}
