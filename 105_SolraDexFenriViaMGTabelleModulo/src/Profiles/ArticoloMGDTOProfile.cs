/*
 * Sets up a two-way AutoMapper mapping between the ArticoloMG entity and ArticoloMGDTO. The
 * forward map fills the DTO's extension data, its packaging list from DatoConfezioneMG and its
 * StatoAttualeCO through resolvers. The reverse map rebuilds the entity's description and
 * packaging sets through set resolvers, and does not write Mg66Guid. While a reverse mapping runs,
 * the entity's IsInMapping flag is true; afterwards the flag is cleared and external relations are
 * updated. The SynchRelationProperty override stops certain inherited properties from being
 * synchronized from their parent relations.
 */
using System;
using AutoMapper;
using System.Linq.Expressions;
using System.Collections.Generic;
using SolraDex.AlyCE.MetaData;
using SolraDex.AlyCE.Shared.Diagnostics;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.Alyante.MG_TabelleModulo;
using SolraDex.AlyCE.Services.Common.Profiles;
using SolraDex.AlyCE.Services.Common.Resolvers;
using SolraDex.FenriVia.CO_Extendibility.Resolvers;
using SolraDex.FenriVia.MG_TabelleModulo.DTO;

namespace SolraDex.FenriVia.MG_TabelleModulo.Profiles
{
    public class ArticoloMGDTOProfile : BaseProfile
    {
        /// <summary>
        /// Has no body of its own: all behaviour comes from BaseEntitySetResolver, with the generic
        /// arguments binding the set type to its element type. The reverse map uses it for
        /// DatoDescrizione.
        /// </summary>
        private class DescrizioneArticoloMGSetResolver : BaseEntitySetResolver<DescrizioneArticoloMGSet, DescrizioneArticoloMG>
        { }

        /// <summary>
        /// Same empty pattern for the packaging set; the reverse map uses it to rebuild
        /// DatoConfezioneMG from the DTO's ConfezioniArticoloMG.
        /// </summary>
        private class ConfezioneArticoloMGSetResolver : BaseEntitySetResolver<ConfezioneArticoloMGSet, ConfezioneArticoloMG>
        { }

        /// <summary>
        /// The DTO exposes the entity's Mg66Guid under the name Guid.
        /// </summary>
        private void CustomMappings(IMappingExpression<ArticoloMG, ArticoloMGDTO> expression)
        {
            expression.ForMember(dto => dto.Guid,
              expr => expr.MapFrom(entity => entity.Mg66Guid));
        }

        /// <summary>
        /// Mg66Guid is explicitly ignored, so a Guid sent in the DTO is never copied onto the
        /// entity.
        /// </summary>
        private void CustomMappings(IMappingExpression<ArticoloMGDTO, ArticoloMG> expression)
        {
            expression.ForMember(entity => entity.Mg66Guid,
              expr => expr.Ignore());
        }

        /// <summary>
        /// For six relation/property pairs, this returns early without calling the base method, so
        /// those properties are left as they are. For example, relation GruppoArticoliMG with
        /// property SfamMg54 is only traced and skipped, while GruppoArticoliMG with GruppoMg55
        /// reaches the base. The comparisons are ordinal and case-sensitive.
        /// </summary>
        protected override void SynchRelationProperty(BaseEntity entity, IPropertyDescriptor property, IRelationDescriptor relation, int index)
        {
            if (string.Equals("SottoFamigliaMG", relation.PrincipalNavigationPropertyName) && string.Equals("FamMg53", property.PropertyName))
            {
                // The trace level is checked first so the message is not formatted when tracing is
                // off.
                if (Logger.IsTraceEnabled())
                    Logger.Trace("Skip synch property {0} for relation {1} of entity {2}", "FamMg53", "SottoFamigliaMG", "ArticoloMG");
                return;
            }

            if (string.Equals("GruppoArticoliMG", relation.PrincipalNavigationPropertyName) && string.Equals("FamMg53", property.PropertyName))
            {
                if (Logger.IsTraceEnabled())
                    Logger.Trace("Skip synch property {0} for relation {1} of entity {2}", "FamMg53", "GruppoArticoliMG", "ArticoloMG");
                return;
            }

            if (string.Equals("GruppoArticoliMG", relation.PrincipalNavigationPropertyName) && string.Equals("SfamMg54", property.PropertyName))
            {
                if (Logger.IsTraceEnabled())
                    Logger.Trace("Skip synch property {0} for relation {1} of entity {2}", "SfamMg54", "GruppoArticoliMG", "ArticoloMG");
                return;
            }

            if (string.Equals("SottoGruppoArticoliMG", relation.PrincipalNavigationPropertyName) && string.Equals("FamMg53", property.PropertyName))
            {
                if (Logger.IsTraceEnabled())
                    Logger.Trace("Skip synch property {0} for relation {1} of entity {2}", "FamMg53", "SottoGruppoArticoliMG", "ArticoloMG");
                return;
            }

            if (string.Equals("SottoGruppoArticoliMG", relation.PrincipalNavigationPropertyName) && string.Equals("SfamMg54", property.PropertyName))
            {
                if (Logger.IsTraceEnabled())
                    Logger.Trace("Skip synch property {0} for relation {1} of entity {2}", "SfamMg54", "SottoGruppoArticoliMG", "ArticoloMG");
                return;
            }

            if (string.Equals("SottoGruppoArticoliMG", relation.PrincipalNavigationPropertyName) && string.Equals("GruppoMg55", property.PropertyName))
            {
                if (Logger.IsTraceEnabled())
                    Logger.Trace("Skip synch property {0} for relation {1} of entity {2}", "GruppoMg55", "SottoGruppoArticoliMG", "ArticoloMG");
                return;
            }

            // Any pair not matched above gets the inherited synchronization.
            base.SynchRelationProperty(entity, property, relation, index);
        }

        public ArticoloMGDTOProfile()
        {
            // ConfezioniArticoloMG and DatoConfezioneMG have different names, so the source is
            // given explicitly. StatoAttualeCO is converted by a resolver from the
            // CO_Extendibility entity type.
            var self = CreateMap<ArticoloMG, ArticoloMGDTO>()
                                  .ForMember(
                                      dto => dto.ExtensionData,
                                      expr => expr.ResolveUsing<ExtensionInfoResolver>())
         .ForMember(
              dto => dto.ConfezioniArticoloMG,
              expr => expr.MapFrom(entity => entity.DatoConfezioneMG))
                                   .ForMember(
                                      dto => dto.StatoAttualeCO,
                                      expr => expr.ResolveUsing<StatoAttualeDTOResolver, SolraDex.Alyante.CO_Extendibility.StatoAttualeCO>(entity => entity.StatoAttualeCO));

            // The Guid mapping is added to the same forward expression built above.
            CustomMappings(self);

            // BeforeMap casts the target entity to IEntityWithMappingCapabilities. An entity that
            // lacks that interface throws InvalidCastException here.
            var reverse = self.ReverseMap()
                                .BeforeMap((dto, entity) => ((IEntityWithMappingCapabilities)entity).IsInMapping = true)
                        .ForMember(
                            entity => entity.AttributiEstesi,
                            expr => expr.ResolveUsing<AttributiEstesiValoriCOResolver>() )
                        .ForMember(
                            entity => entity.DatoConfezioneMG,
                            expr => expr.ResolveUsing<ConfezioneArticoloMGSetResolver, IEnumerable<IDTO>>(src => src.ConfezioniArticoloMG))
                        .ForMember(
                            entity => entity.DatoDescrizione,
                            expr => expr.ResolveUsing<DescrizioneArticoloMGSetResolver, IEnumerable<IDTO>>(src => src.DatoDescrizione))
                        .ForMember(
                            entity => entity.StatoAttualeCO,
                            expr => expr.ResolveUsing<StatoAttualeCOResolver, SolraDex.FenriVia.CO_Extendibility.DTO.StatoAttualeDTO>(dto => dto.StatoAttualeCO) );

            // The reverse expression needs its own call, so that the overload that ignores
            // Mg66Guid is applied.
            CustomMappings(reverse);

            // The flag is cleared before the external relations are updated, so that the update
            // sees the entity as no longer being mapped.
            reverse.AfterMap((dto, entity) =>
            {
                ((IEntityWithMappingCapabilities)entity).IsInMapping = false;
                // The base prefix calls the implementation in BaseProfile from inside the lambda.
                base.UpdateExternalRelations(dto, entity);
            });
        }
    }
}
